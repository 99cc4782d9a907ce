' Shows a list of terminals and opens the bell-ring configuration dialog for the selected ones.
' The Config click checks every selected row first: an unsupported model or firmware below 3.00
' aborts the whole action. Otherwise it collects the IDs of rows that have a channel and passes
' that list to frm_RingBell_Config. SetLang sets the captions and SetRight enables controls from
' the user's permissions.
Imports Pub

Public Class frm_RingBell
    Implements IForm
    Public Sub New()
        InitializeComponent()
        Globals.Formator.SetToolbar(ToolStrip1)
        SetLang()
        TerminalListControl1.Dock = DockStyle.Fill
    End Sub

    Private Sub btn_Config_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Config.Click
        ' Nothing selected means no dialog opens.
        If Not Verify.IsRowsSelected(TerminalListControl1.dgv1) Then
            Exit Sub
        End If
        Dim frm As frm_RingBell_Config
        Dim TerminalID As New List(Of Integer)
        Dim msg1 As String = Pub.Lang.GetString("Message_NoSupport")
        Dim msg2 As String = Pub.Lang.GetString("Form_Terminal_FirmwareVersion")
        ' One failing row stops the loop and the whole action, even if other selected rows would
        ' qualify.
        For Each row As DataGridViewRow In TerminalListControl1.SelectedRows
            Select Case TerminalListControl1.ModelType(row)
                Case LorrilorDefine.ModelType.Iclock_60D, LorrilorDefine.ModelType.Iclock_60
                    MyBox.Show(row.Cells("ModelNameColumn").Value.ToString + msg1, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                Case Else
                    ' "3.10" passes and "2.90" fails; an empty or null cell gives "" and also
                    ' fails.
                    If Not CompareVersion(Convert.ToString(row.Cells("FirmvareVersionColumn").Value), "3.00") Then
                        MyBox.Show(msg2 + msg1, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    End If
                    ' Rows with an empty channel are skipped without a message, so TerminalID may
                    ' end up empty.
                    If Not String.IsNullOrEmpty(CType(row.Cells("ChannelIDColumn").Value, String)) Then
                        TerminalID.Add(CType(row.Cells("TerminalIDColumn").Value, Integer))
                    End If
            End Select
        Next
        ' The dialog still opens when no row contributed an ID.
        frm = New frm_RingBell_Config(TerminalID)
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Returns True when NewVersion is at least ReferVersion. Majors are compared first, then the
    ''' two digits after the dot: "3.05" against "3.00" gives True, "2.90" gives False. ReferVersion
    ''' needs a dot followed by at least two digits; a NewVersion without them gives False.
    ''' </summary>
    Private Function CompareVersion(ByVal NewVersion As String, ByVal ReferVersion As String) As Boolean
        ' With "3.00", index is 1, ReferVer1 is 3 and ReferVer2 is 0.
        Dim index As Integer = ReferVersion.IndexOf(".")
        Dim ReferVer1 As Integer = CInt(ReferVersion.Substring(0, index))
        Dim ReferVer2 As Integer = CInt(ReferVersion.Substring(index + 1, 2))
        index = NewVersion.IndexOf(".")
        Dim NewVer1 As Integer
        Dim NewVer2 As Integer
        ' The length test runs before Substring, so "3.0" returns False instead of throwing.
        If index < 0 OrElse NewVersion.Length < index + 3 OrElse Not Integer.TryParse(NewVersion.Substring(0, index), NewVer1) OrElse Not Integer.TryParse(NewVersion.Substring(index + 1, 2), NewVer2) Then
            Return False
        End If
        If NewVer1 > ReferVer1 Then
            Return True
        ElseIf NewVer1 < ReferVer1 Then
            Return False
        End If
        ' Reached only when the majors are equal.
        If NewVer2 >= ReferVer2 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub SetLang() Implements IForm.SetLang
        Me.Text = Pub.Lang.GetString("Form_Ring_Title")
        Me.btn_Config.Text = Pub.Lang.GetString("Form_Button_Configure")
    End Sub

    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements IForm.SetRight
        ' Without Read the whole form is disabled and the later check is skipped.
        If Not Smc.Read Then
            Me.Enabled = False
            Exit Sub
        End If
        ' Users with Read but not OperateTerminal can view the list but cannot configure.
        If Not Smc.OperateTerminal Then
            btn_Config.Enabled = False
        End If
    End Sub

End Class
