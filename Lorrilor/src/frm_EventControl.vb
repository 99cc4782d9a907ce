' Shows a terminal list and opens an event-control configuration dialog for the selected
' terminals. The constructor docks the list, styles the toolbar and applies localized text, and
' SetRight disables the form or the configure button according to permissions.
Imports Pub

Public Class frm_EventControl
    Implements IForm

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        TerminalListControl1.Dock = DockStyle.Fill

        Formator.SetToolbar(ToolStrip1)

        SetLang()
    End Sub


    Private Sub btn_Config_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Config.Click

        If Not Verify.IsRowsSelected(TerminalListControl1.dgv1) Then
            Exit Sub
        End If

        Dim lst As New List(Of Integer)
        Dim dr As DataGridViewRow

        For Each dr In TerminalListControl1.SelectedRows
            ' Rows with an empty channel ID are skipped, and if none remain, a not-connected
            ' message is shown.
            If Not String.IsNullOrEmpty(dr.Cells("ChannelIDColumn").Value) Then
                lst.Add(dr.Cells("TerminalIDColumn").Value)
            End If
        Next

        If lst.Count < 1 Then
            MyBox.Show(Lang.GetString("Message_Terminal_NotConnected"), Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Only the first terminal's model is checked: sw150 and sw300 open the older dialog and
        ' any other model opens the V2 one, each receiving the whole list.
        Select Case Terminal.GetModelType(lst(0))
            Case LorrilorDefine.ModelType.sw150, LorrilorDefine.ModelType.sw300
                Dim frm As New frm_EventControl_Config(lst)
                frm.ShowDialog()
            Case Else
                Dim frm As New frm_EventControl_ConfigV2(lst)
                frm.ShowDialog()
        End Select

    End Sub

#Region "IForm 成员"

    Public Sub SetLang() Implements Pub.IForm.SetLang
        Me.Text = Lang.GetString("Form_EventControl_Title")
        btn_Config.Text = Lang.GetString("Form_Button_Configure")
    End Sub

    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without read access the whole form is disabled and the later checks are skipped.
        If Not Smc.Read Then
            Me.Enabled = False
            Exit Sub
        End If

        If Not Smc.WriteDatabase Then
        End If

        If Not Smc.OperateTerminal Then
            btn_Config.Enabled = False
        End If

        If Not Smc.Print Then
        End If

        If Not Smc.Export Then
        End If
    End Sub

#End Region
End Class
