' Edits the server connection settings: server address, port and whether to connect through the
' internet. The constructor applies localized captions and formatting, and Load fills the controls
' from the config nodes under "Option". OK validates the address and port, writes all three values
' back and closes with DialogResult.OK. Cancel closes without writing anything.
Imports Pub

Public Class frm_LogonSetting

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        ' Modify the language pack
        Setlang()
        Call Globals.Formator.FormatForm(Me)
    End Sub

    Private Sub frm_LogonSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call LoadData()
    End Sub

    Public Sub LoadData()
        Try
            txtServerIP.Text = Func.GetNodeValue("Option/ServerIP")
            txtServerPort.Text = Func.GetNodeValue("Option/ServerPort")
            ' An empty or missing port node falls back to 2002, so the port box always starts with
            ' a value.
            If String.IsNullOrEmpty(txtServerPort.Text) Then
                txtServerPort.Text = "2002"
            End If
            Dim IsThroughInternet As String = Func.GetNodeValue("Option/IsThroughInternet")
            ' Only the exact string "1" checks the box, so a missing node or any other value
            ' leaves it unchecked.
            If (IsThroughInternet = "1") Then
                chk_IsFromInternet.Checked = True
            Else
                chk_IsFromInternet.Checked = False
            End If
        Catch ex As Exception
            Message.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' If either check fails, nothing is written and the dialog stays open.
            If Not Verify.IsNotEmptyInTextBox(txtServerIP) Then
                Exit Sub
            End If
            ' The port must be all digits and between 1 and 65535 inclusive, e.g. "70000" is
            ' rejected.
            If Not Verify.IsPureNumberInRangeAndNotEmpty(txtServerPort, 1, 65535) Then
                Exit Sub
            End If
            Func.WriteConfig("Option/ServerIP", txtServerIP.Text.Trim())
            Func.WriteConfig("Option/ServerPort", txtServerPort.Text.Trim())
            ' Stores the flag as "1" or "0", the same form LoadData tests for.
            Func.WriteConfig("Option/IsThroughInternet", CStr(IIf(chk_IsFromInternet.Checked, "1", "0")))
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Message.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without saving, so the stored config keeps its earlier values.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Sub Setlang()
        Me.Text = Pub.Lang.GetString("Form_Option_Label_ServerConnectionSetting")
        Me.btnCancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
        Me.btnOK.Text = Pub.Lang.GetString("Form_Button_OK")
        Me.lblServerIP.Text = Pub.Lang.GetString("Form_Database_Label_ServerNameOrIP")
        Me.lblServerPort.Text = Pub.Lang.GetString("Form_Option_Label_ServerPort")
        Me.chk_IsFromInternet.Text = Pub.Lang.GetString("Form_Option_ConnectThroughInternet")
    End Sub
End Class
