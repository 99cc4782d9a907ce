Imports Pub
Imports Lorrilor.LorrilorDefine

''' <summary>
''' Lets the user pick terminals in a docked terminal list and open a configuration dialog for the
''' picked ones, after checking that every selected model is supported. Permission rights passed to
''' SetRight decide whether the form, or just its configure button, stays usable.
''' </summary>
Public Class frm_MultiBagdeID
    Implements Pub.IForm

#Region "INIT"
    Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Formator.SetToolbar(ToolStrip1)
        ' Runs after InitializeComponent because it sets texts on controls created there.
        SetLang()
        TerminalListControl1.Dock = DockStyle.Fill
    End Sub
#End Region

#Region "EVENTS"
    Private Sub btn_Config_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Config.Click
        If Not Verify.IsRowsSelected(TerminalListControl1.dgv1) Then Exit Sub
        Dim TermList As New List(Of Integer)
        For Each row As DataGridViewRow In TerminalListControl1.SelectedRows
            Select Case TerminalListControl1.ModelType(row)
                ' A single unsupported row aborts the whole action, so no dialog opens even when
                ' other selected rows are valid.
                Case ModelType.FT100, ModelType.ASS100, ModelType.ZDF100, ModelType.ENH100
                    MyBox.Show(String.Concat(row.Cells("ModelNameColumn").Value.ToString, Lang.GetString("Message_NoSupport")), Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Case Else
                    ' Rows with an empty channel ID are skipped silently, so the dialog can still
                    ' open with an empty list.
                    If Not String.IsNullOrEmpty(CStr(row.Cells("ChannelIDColumn").Value)) Then
                        TermList.Add(CInt(row.Cells("TerminalIDColumn").Value))

                    End If
            End Select
        Next
        ' Using disposes the dialog once its modal ShowDialog call returns.
        Using frm As New frm_MultiBagdeID_Config(TermList)
            frm.ShowDialog()
        End Using
    End Sub
#End Region

#Region "FUNCTIONS"
    Public Sub SetLang() Implements Pub.IForm.SetLang
        Me.Text = Lang.GetString("Form_MultiBadgeID_Title")
        btn_Config.Text = Lang.GetString("Form_Button_Configure")
    End Sub

    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without read rights the whole form is disabled and the remaining rights are not checked.
        If Not Smc.Read Then
            Me.Enabled = False
        Else
            If Not Smc.WriteDatabase Then
            End If
            If Not Smc.OperateTerminal Then
                btn_Config.Enabled = False
            End If
            If Not Smc.Print Then
            End If
            If Not Smc.Export Then
            End If
        End If
    End Sub
#End Region

End Class
