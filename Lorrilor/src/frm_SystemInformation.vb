' Shows the connected terminal's maximum user capacity, with a database-size tab. On load the form
' subscribes to the shared entity-arrival event and sends a GetSystemInformation request. The
' reply comes in through HandleEntity, and BeginInvoke passes it to InvokeDisplay, which writes
' the text box. Closing the form unsubscribes. The Close button reads that box and, for numeric
' values of 20000 or more, runs a user-ID check sized by it.
Imports TaldaLia.Request
Imports TaldaLia.Service
Imports TaldaLia.Entity
Imports TaldaLia.Define

Public Class frm_SystemInformation

    Implements Pub.IForm

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        SetLang()
        Formator.FormatForm(Me)

        ' The control is built in code and placed on the database tab, not created by the
        ' designer.
        Dim ctrl As New DatabaseSizeCheckControl(False)
        Tab_Database.Controls.Add(ctrl)

    End Sub

    Private Sub frm_SystemInformation_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleEntity

    End Sub

    Private Sub frm_SystemInformation_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        LoadData()

        ' Removing first keeps only one subscription, so a reply is never shown twice. FormClosing
        ' removes it again so the shared event stops calling into a closed form.
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleEntity
        AddHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleEntity

        SendRequest()

    End Sub

    Public Sub LoadData()


    End Sub

    Public Sub SendRequest()

        Try
            Dim channel As String = String.Empty
            Dim terid As Integer = 0
            ' Takes the first row with a non-empty ChannelID, with the TerminalID from that same
            ' row. An exception while reading rows lands in the Catch, and its message goes to the
            ' text box.
            For i As Integer = 0 To Terminal.TerminalTable.Rows.Count - 1
                If Not String.IsNullOrEmpty(CStr(Terminal.TerminalTable.Rows(i)("ChannelID"))) Then
                    channel = CStr(Terminal.TerminalTable.Rows(i)("ChannelID"))
                    terid = CInt(Terminal.TerminalTable.Rows(i)("TerminalID"))
                    Exit For
                End If
            Next

            ' With no connected terminal, the capacity box shows a message and no request is sent.
            If String.IsNullOrEmpty(channel) Then
                txt_MaxmiumUserAmount.Text = Pub.Lang.GetString("Message_Terminal_NotConnected")
                Exit Sub
            End If

            Dim req As New CommonRequest(terid, CommandType.GetSystemInformation)
            Dim ext As New ExecuteArgz(channel, req)

            With New ExecuteOneCommand(ext)
                .Send()
            End With

        Catch ex As Exception
            txt_MaxmiumUserAmount.Text = ex.Message
        End Try

    End Sub

    Public Sub HandleEntity(ByVal Ea As ExecuteArgz)

        ' The event fires for every command, so other command types are ignored.
        If Not Ea.CommandType = CommandType.GetSystemInformation Then Exit Sub
        ' BeginInvoke needs a window handle, so replies arriving before the handle exists are
        ' dropped.
        If Me.IsHandleCreated Then
            If Not IsNothing(Ea.CallbackEntity) Then
                Dim ent As TerminalEntity = CType(Ea.CallbackEntity, TerminalEntity)
                ' The entity travels as the sender argument so that InvokeDisplay receives it on
                ' the UI thread.
                Me.BeginInvoke(New EventHandler(AddressOf InvokeDisplay), ent, EventArgs.Empty)
            End If
        End If

    End Sub

    Public Sub InvokeDisplay(ByVal sender As Object, ByVal e As EventArgs)

        Try
            Dim ent As TerminalEntity = CType(sender, TerminalEntity)
            txt_MaxmiumUserAmount.Text = ent.MaxUserCapacity.ToString
        Catch ex As Exception
            txt_MaxmiumUserAmount.Text = ex.Message
        End Try

    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click

        Try

            Try
                ' The box may hold an error message rather than a number, and IsNumeric skips that
                ' case. For example, "30000" calls CheckUserIDStatus(30000), while "18000" does
                ' nothing.
                If Not String.IsNullOrEmpty(txt_MaxmiumUserAmount.Text) Then
                    Dim str As String = txt_MaxmiumUserAmount.Text.Trim()
                    If IsNumeric(str) Then
                        Dim i As Integer = CInt(str)
                        If i >= 20000 Then
                            MyFunc.SetStatusBarOfMainForm(Pub.Lang.GetString("Form_LorrilorInfo_Label_MatchingMaxmiumUserCapacity"), frmMain.StatusItemType.MainInfo)
                            Me.Cursor = Cursors.WaitCursor
                            ' DoEvents repaints the cursor and status text before the blocking
                            ' check starts.
                            Application.DoEvents()
                            DBStore.CheckUserIDStatus(i)
                        End If
                    End If
                End If

            Catch ex As Exception
                MyBox.Show(ex.Message)
            End Try

        Finally
            ' Finally restores the cursor and status bar even when the check throws.
            Me.Cursor = Cursors.Default
            MyFunc.SetStatusBarOfMainForm("", frmMain.StatusItemType.MainInfoOfReady)
        End Try

    End Sub

    Public Sub SetLang() Implements Pub.IForm.SetLang

        Me.Text = Pub.Lang.GetString("Form_LorrilorInfo_Title") 'Lorrilor 信息
        Tab_General.Text = Pub.Lang.GetString("Form_LorrilorInfo_Item_RunInfo") '运行信息
        Tab_Database.Text = Pub.Lang.GetString("Form_LorrilorInfo_Item_DatabaseInfo") '数据库信息
        lbl_MaxmiumUserCapacity.Text = Pub.Lang.GetString("Form_LorrilorInfo_Label_MaxmiumUserCapacity") '最大用户量
        btn_close.Text = Pub.Lang.GetString("Form_Button_Close")

    End Sub

    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight

        ' Without Read access the whole form is disabled. The other permission checks change
        ' nothing.
        If Not Smc.Read Then
            Me.Enabled = False
            Exit Sub
        End If

        If Not Smc.WriteDatabase Then

        End If

        If Not Smc.OperateTerminal Then

        End If

        If Not Smc.Print Then

        End If

        If Not Smc.Export Then

        End If

    End Sub

End Class
