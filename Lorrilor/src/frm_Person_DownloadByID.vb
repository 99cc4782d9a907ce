' Fetches the data of one or more users from a single terminal, identified by Tid and reached
' through ChannelID. In single mode the typed ID becomes one GetUserDataRequest. In multi mode the
' form first asks the terminal for its user ID list and subscribes to the global entity-arrival
' event, then fills the checklist when the matching reply arrives. Each chosen ID becomes an
' ExecuteArgz that frm_AsyncExecuteCommand runs modally. The event handler is detached on reply or
' on close, so it is never left attached to the form.
Imports TaldaLia
Imports TaldaLia.Define
Imports TaldaLia.Service
Imports Pub

Public Class frm_Person_DownloadByID
    ''' <summary>
    ''' Collapsed height set by the constructor; multi mode enlarges the form to 400 and nothing
    ''' here shrinks it back.
    ''' </summary>
    Private srcH As Integer = 145 '窗体原始大小
    Private Tid As Integer = 0
    Private ChannelID As String = String.Empty
    ''' <summary>
    ''' Set by the caller before showing; it is forwarded to frm_AsyncExecuteCommand.
    ''' </summary>
    Public PersonGroupID As Integer = 0 '人员组ID
    Public Sub New(ByVal Tid As Integer, ByVal ChannelID As String)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Globals.Formator.FormatForm(Me)
        Me.Tid = Tid
        Me.ChannelID = ChannelID

        ' The form starts collapsed with the list hidden, so the terminal's ID list is requested
        ' only once multi mode is chosen.
        Me.Height = srcH
        CheckedListBox1.Visible = False
        lblUserOnTerminal.Visible = False
        SetLang()
    End Sub

    Private Sub frm_Person_DownloadByID_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ActiveControl = txtUserID
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim EaList As New List(Of ExecuteArgz)
        If radSingleID.Checked Then
            ' The range 1 to 4294967295 is the UInt32 range without zero, so the CUInt below
            ' cannot overflow.
            If Pub.Verify.IsNumericInRangeInTextBoxAndNotEmpty(txtUserID, 1, 4294967295) = False Then Return

            Dim gur As New TaldaLia.Request.GetUserDataRequest(Tid, CUInt(txtUserID.Text))
            Dim ex As New ExecuteArgz(ChannelID, gur)
            EaList.Add(ex)
        Else
            If CheckedListBox1.CheckedItems.Count = 0 Then
                Message.Show(Lang.GetString("Message_NoRecordSelected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk) : Return
            End If
            ' Items were added as UInt32 text, so CUInt turns them back, e.g. "1024" becomes 1024.
            For Each it As String In CheckedListBox1.CheckedItems
                Dim gur As New TaldaLia.Request.GetUserDataRequest(Tid, CUInt(it))
                Dim ex As New ExecuteArgz(ChannelID, gur)
                EaList.Add(ex)
            Next
        End If
        Dim Fraec As New frm_AsyncExecuteCommand(EaList)
        Fraec.PersonGroupID = Me.PersonGroupID
        Fraec.ShowDialog()
        ' OK is returned once the execution dialog closes, whatever its outcome.
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub frm_Person_DownloadByID_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Covers closing before the terminal replies; removing a handler that is not attached does
        ' nothing.
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleEa
    End Sub

    Private Sub radSingleID_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radSingleID.CheckedChanged, radMultiID.CheckedChanged
        If radSingleID.Checked Then
            lblUserID.Enabled = True
            txtUserID.Enabled = True
            txtUserID.Focus()
        Else
            lblUserID.Enabled = False
            txtUserID.Enabled = False
            ' The list is fetched only the first time multi mode is selected; switching modes
            ' again reuses it.
            If CheckedListBox1.Visible = False Then
                Me.Height = 400
                CheckedListBox1.Visible = True
                lblUserOnTerminal.Visible = True
                GetUserID()
            End If
        End If
    End Sub
    Private Sub GetUserID()
        ' Removing before adding keeps exactly one subscription if this runs again.
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleEa
        AddHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleEa
        Dim cr As New TaldaLia.Request.CommonRequest(Tid, Define.CommandType.RetrievingUserIDList)
        Dim ex As New ExecuteArgz(ChannelID, cr)
        Host.SendingQueue.Send(ex)
    End Sub
    Private Sub HandleEa(ByVal Ea As ExecuteArgz)
        ' The event carries every arriving entity, so replies to other commands or other terminals
        ' are ignored here.
        If Ea.CommandType <> Define.CommandType.RetrievingUserIDList Then Return
        If Not Ea.TerminalID = Tid Then Return
        ' Unsubscribes after the first matching reply, whether it succeeded or failed.
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleEa
        Try
            If Ea.IsCompleted Then
                Dim enti As TaldaLia.Entity.RetrievingUserIDListEntity = DirectCast(Ea.CallbackEntity, TaldaLia.Entity.RetrievingUserIDListEntity)

                InvokeIDList(enti.Items, Nothing)
            Else
                Pub.Message.Show(Ea.ErrorMessage)
            End If
        Catch ex As Exception
            Pub.Message.Show(ex.Message, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Has the EventHandler shape so it can marshal itself to the UI thread through BeginInvoke;
    ''' sender carries the List(Of UInt32).
    ''' </summary>
    Private Sub InvokeIDList(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New EventHandler(AddressOf InvokeIDList), New Object() {sender, EventArgs.Empty})
        Else
            ' Clearing first makes a later reply replace the list instead of appending to it.
            CheckedListBox1.Items.Clear()
            Dim IDList As List(Of UInt32) = DirectCast(sender, List(Of UInt32))
            For Each id As UInt32 In IDList
                CheckedListBox1.Items.Add(id.ToString, False)
            Next
        End If
    End Sub
    Public Sub SetLang()
        Me.Text = Pub.Lang.GetString("Form_Person_Button_DownloadSpecifiedUser")
        radSingleID.Text = Pub.Lang.GetString("Form_Person_SingleUser")
        radMultiID.Text = Pub.Lang.GetString("Form_Person_MultiUser")
        lblUserOnTerminal.Text = Pub.Lang.GetString("Form_Person_Label_UserlistOnTerminal")
        btnCancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
        btnOK.Text = Pub.Lang.GetString("Form_Button_OK")
        lblUserID.Text = Pub.Lang.GetString("Form_Person_UserID")
    End Sub

    Private Sub frm_Person_DownloadByID_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the buttons tied to the panel's right side: OK sits 200 px from the right edge and
        ' Cancel 20 px after OK.
        btnOK.Left = Panel1.Width - 200
        btnCancel.Left = btnOK.Left + btnOK.Width + 20
    End Sub
End Class
