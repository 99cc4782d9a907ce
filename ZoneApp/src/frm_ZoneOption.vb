Imports Pub
Imports Pub.Format

''' <summary>
''' The zone module's option: whether realtime logs raise Tools.OnZoneStatusChanged (on unless set
''' to "0" at Zone/IsStatusChangedEventEnabled).
''' </summary>
Public Class frm_ZoneOption
    Inherits Form
    Implements IForm

    Private ReadOnly chk_StatusChangedEvent As New CheckBox
    Private WithEvents btn_OK As New Button
    Private WithEvents btn_Cancel As New Button

    Public Sub New()
        Me.Tag = "602"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(360, 90)
        chk_StatusChangedEvent.Location = New Point(12, 15)
        chk_StatusChangedEvent.Width = 336
        btn_OK.Location = New Point(190, 55)
        btn_Cancel.Location = New Point(271, 55)
        Me.Controls.AddRange(New Control() {chk_StatusChangedEvent, btn_OK, btn_Cancel})
        Me.AcceptButton = btn_OK
        Me.CancelButton = btn_Cancel
        LorrilorFormator.Formator.FormatForm(Me)
        chk_StatusChangedEvent.Checked = Func.GetNodeValue("Zone/IsStatusChangedEventEnabled") <> "0"
        Me.SetLang()
    End Sub

    Private Sub btn_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_OK.Click
        Try
            Func.WriteConfig("Zone/IsStatusChangedEventEnabled", If(chk_StatusChangedEvent.Checked, "1", "0"))
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

#Region " IForm "
    Public Sub SetLang() Implements IForm.SetLang
        Me.Text = Lang.GetString("Form_Zone_Option_Title")
        chk_StatusChangedEvent.Text = Lang.GetString("Form_Zone_Option_IsStatusChangedEventEnabled")
        btn_OK.Text = Lang.GetString("Form_Button_OK")
        btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
    End Sub

    Public Sub SetRight(ByVal Smc As LorrilorAccession) Implements IForm.SetRight
        If Not Smc.Read Then Me.Enabled = False : Exit Sub
        If Not Smc.WriteDatabase Then btn_OK.Enabled = False
    End Sub
#End Region

End Class
