' Reads and writes eight webpass IP entries for a list of terminals. On load it drops terminals
' with no channel, sends a GetWebpassIP command to the first remaining one, and subscribes to the
' service's entity-arrival event. HandleEntity moves each reply onto the UI thread through
' BeginInvoke, and InvokeDisplay fills the text boxes and enables the write button. Clicking write
' builds one SetWebpassIPRequest per connected terminal, runs them all through an Executor dialog,
' and then closes.
Imports TaldaLia
Imports TaldaLia.Define

Public Class frm_WebPassConfig
    Dim _TerminalID As Integer
    Dim _ChannelID As String = String.Empty
    ''' <summary>
    ''' Keeps the read request so InvokeDisplay can ignore GetWebpassIP replies that belong to other
    ''' terminals.
    ''' </summary>
    Dim _ReadArgz As TaldaLia.Service.ExecuteArgz

    ''' <summary>
    ''' This is the caller's list itself, so the removals made in Load also change the caller's
    ''' list.
    ''' </summary>
    Dim TidList As List(Of Integer)

    Public Sub New(ByVal TerminalIDList As List(Of Integer))

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        TidList = TerminalIDList
        Formator.FormatForm(Me)
        SetLang()

    End Sub

    Private Sub frm_WebPassConfig_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Undoes the subscription made in Load. RemoveHandler does nothing if Load exited before
        ' subscribing.
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleEntity
    End Sub

    Private Sub frm_WebPassConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Shows the form first, so it is already on screen under the not-connected message box.
        Me.Show()
        ' Walks backwards so RemoveAt does not shift indices still to be visited. Every
        ' disconnected entry is dropped.
        For i As Integer = TidList.Count - 1 To 0 Step -1
            ' _ChannelID is only used as scratch here and is set again before the request is
            ' built.
            _ChannelID = Terminal.GetChannelID(TidList(i))
            If String.IsNullOrEmpty(_ChannelID) Then
                TidList.RemoveAt(i)
            End If
        Next i

        ' For example, if none of three IDs has a channel, the list ends up empty, no request is
        ' sent, and the form stays open with Write disabled.
        If TidList.Count = 0 Then
            btn_Write.Enabled = False
            MyBox.Show(Pub.Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Removing before adding keeps a single subscription if Load runs again, so each reply is
        ' handled once.
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleEntity
        AddHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleEntity

        ' Write stays disabled until a GetWebpassIP reply fills the boxes.
        btn_Write.Enabled = False
        'use first terminal.
        _ChannelID = Terminal.GetChannelID(TidList(0))
        ' Only the first connected terminal is read. Its values become the template that is
        ' written to every terminal.
        Dim Request As TaldaLia.Request.CommonRequest = New TaldaLia.Request.CommonRequest(TidList(0), CommandType.GetWebpassIP)
        Dim Ea As TaldaLia.Service.ExecuteArgz = New TaldaLia.Service.ExecuteArgz(_ChannelID, Request)
        _ReadArgz = Ea
        Dim c As New ExecuteOneCommand(Ea)
        c.Send()
    End Sub

    ''' <summary>
    ''' Replies without a CallbackEntity never reach InvokeDisplay, so the error branch there only
    ''' sees failed reads that still carry an entity. Any exception from BeginInvoke is swallowed.
    ''' </summary>
    Public Sub HandleEntity(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        Try
            If Not IsNothing(Ea.CallbackEntity) Then
                BeginInvoke(New EventHandler(AddressOf InvokeDisplay), Ea, EventArgs.Empty)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub InvokeDisplay(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim Ea As TaldaLia.Service.ExecuteArgz = sender
            ' Read replies for other terminals are dropped. Set replies pass whatever their
            ' terminal.
            If Ea.CommandType = CommandType.GetWebpassIP AndAlso Ea.TerminalID <> _ReadArgz.TerminalID Then Exit Sub
            If Ea.IsCompleted = False AndAlso Ea.CommandType = CommandType.GetWebpassIP Then
                MyBox.Show(Ea.ErrorMessage, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim Entity As IEntity = Ea.CallbackEntity
            ' A successful set closes the form. A failed one shows its message and keeps the form
            ' open for another try.
            Select Case Ea.CommandType
                Case CommandType.GetWebpassIP
                    ' This is an implicit cast, so a reply with a different entity type throws and
                    ' the handler below shows the error.
                    Dim obj As TaldaLia.Entity.GetWebPassIPEntity = Entity
                    txt_WebPass1.Text = obj.WebPassIP01
                    txt_WebPass2.Text = obj.WebPassIP02
                    txt_WebPass3.Text = obj.WebPassIP03
                    txt_WebPass4.Text = obj.WebPassIP04
                    txt_WebPass5.Text = obj.WebPassIP05
                    txt_WebPass6.Text = obj.WebPassIP06
                    txt_WebPass7.Text = obj.WebPassIP07
                    txt_WebPass8.Text = obj.WebPassIP08
                    btn_Write.Enabled = True
                Case CommandType.SetWebpassIP
                    If Ea.IsCompleted Then
                        Close()
                    Else
                        MyBox.Show(Ea.ErrorMessage, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

            End Select
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_Write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Write.Click
        Try

            Dim argz As List(Of TaldaLia.Service.ExecuteArgz) = New List(Of TaldaLia.Service.ExecuteArgz)
            ' The channel is looked up again at write time. Terminals without one now get no
            ' request.
            For i As Integer = 0 To TidList.Count - 1
                _TerminalID = TidList(i)
                _ChannelID = Terminal.GetChannelID(_TerminalID)

                If String.IsNullOrEmpty(_ChannelID) Then
                    Continue For
                Else
                    Dim Request As TaldaLia.Request.SetWebpassIPRequest = New TaldaLia.Request.SetWebpassIPRequest(_TerminalID)
                    ' A box that is blank or holds only spaces leaves that field unset on the
                    ' request, so only filled boxes are sent.
                    If Not String.IsNullOrEmpty(txt_WebPass1.Text.Trim()) Then _
                        Request.WebpassIP01 = txt_WebPass1.Text.Trim()
                    If Not String.IsNullOrEmpty(txt_WebPass2.Text.Trim()) Then _
                        Request.WebpassIP02 = txt_WebPass2.Text.Trim()
                    If Not String.IsNullOrEmpty(txt_WebPass3.Text.Trim()) Then _
                        Request.WebpassIP03 = txt_WebPass3.Text.Trim()
                    If Not String.IsNullOrEmpty(txt_WebPass4.Text.Trim()) Then _
                        Request.WebpassIP04 = txt_WebPass4.Text.Trim()
                    If Not String.IsNullOrEmpty(txt_WebPass5.Text.Trim()) Then _
                        Request.WebpassIP05 = txt_WebPass5.Text.Trim()
                    If Not String.IsNullOrEmpty(txt_WebPass6.Text.Trim()) Then _
                        Request.WebpassIP06 = txt_WebPass6.Text.Trim()
                    If Not String.IsNullOrEmpty(txt_WebPass7.Text.Trim()) Then _
                        Request.WebpassIP07 = txt_WebPass7.Text.Trim()
                    If Not String.IsNullOrEmpty(txt_WebPass8.Text.Trim()) Then _
                        Request.WebpassIP08 = txt_WebPass8.Text.Trim()
                    Dim Ea As TaldaLia.Service.ExecuteArgz = New TaldaLia.Service.ExecuteArgz(_ChannelID, Request)
                    argz.Add(Ea)
                End If

            Next

            ' The form closes once the executor dialog returns, whatever the outcome, even when
            ' the list is empty.
            Dim form As Form = Executor.CreateForm(argz, Nothing, "")
            form.ShowDialog()
            Close()

        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Called from the constructor after FormatForm, so the titles and labels come from the
    ''' language strings.
    ''' </summary>
    Public Sub SetLang()
        Me.Text = Pub.Lang.GetString("Form_WebpassSetting_Title")
        lbl_1.Text = Pub.Lang.GetString("Form_WebpassSetting_Webpass01")
        lbl_2.Text = Pub.Lang.GetString("Form_WebpassSetting_Webpass02")
        lbl_3.Text = Pub.Lang.GetString("Form_WebpassSetting_Webpass03")
        lbl_4.Text = Pub.Lang.GetString("Form_WebpassSetting_Webpass04")
        lbl_5.Text = Pub.Lang.GetString("Form_WebpassSetting_Webpass05")
        lbl_6.Text = Pub.Lang.GetString("Form_WebpassSetting_Webpass06")
        lbl_7.Text = Pub.Lang.GetString("Form_WebpassSetting_Webpass07")
        lbl_8.Text = Pub.Lang.GetString("Form_WebpassSetting_Webpass08")

        btn_Cancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
        btn_Write.Text = Pub.Lang.GetString("Form_Button_OK")
    End Sub
End Class
