''' <summary>
''' Hosts a terminal list that fills the form and opens frm_TerminalEmailAlarm_Config for the chosen
''' terminals. The configure button passes the terminal IDs of the selected rows to that dialog.
''' SetLang sets the captions, and SetRight sets access through the shared form interface.
''' </summary>
Public Class frm_TerminalEmailAlarm
    Implements Pub.IForm

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        TerminalListControl1.Dock = DockStyle.Fill
        Formator.SetToolbar(Me.ToolStrip1)
        SetLang()
    End Sub

    Private Sub frm_TerminalEmailAlarm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btn_Config_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Config.Click
        ' Stops before any dialog opens when the grid has no selected rows.
        If Not Pub.Verify.IsRowsSelected(TerminalListControl1.dgv1) Then Exit Sub

        Dim Rows As List(Of Integer) = New List(Of Integer)
        For Each row As DataGridViewRow In TerminalListControl1.SelectedRows
            ' Rows with an empty channel ID are skipped, so the dialog may receive fewer IDs than
            ' were selected, or none.
            If Not String.IsNullOrEmpty(CStr(row.Cells("ChannelIDColumn").Value)) Then
                Rows.Add(CInt(row.Cells("TerminalIDColumn").Value))
            End If
        Next

        ' Using disposes the dialog once the modal ShowDialog returns.
        Using Conf As New frm_TerminalEmailAlarm_Config(Rows)
            Conf.ShowDialog()
        End Using
    End Sub

    Public Sub SetLang() Implements Pub.IForm.SetLang
        Me.Text = Pub.Lang.GetString("Form_EmailAlarm_Title")
        btn_Config.Text = Pub.Lang.GetString("Form_Button_Configure")
    End Sub

    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without read access the whole form is disabled and the other checks are skipped.
        If Not Smc.Read Then
            Me.Enabled = False
            Exit Sub
        End If

        If Not Smc.WriteDatabase Then
        End If
        If Not Smc.OperateTerminal Then btn_Config.Enabled = False
        If Not Smc.Print Then
        End If
        If Not Smc.Export Then
        End If
    End Sub
End Class
