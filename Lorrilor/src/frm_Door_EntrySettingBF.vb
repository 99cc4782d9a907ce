' Edits the entry settings of one door on one terminal. On load it fills the time-zone combo boxes
' from the database, asks the terminal for the door's current settings and shows the reply. On OK
' it sends every setting back. Reading is asynchronous: Read subscribes HandleGetDataEntity to the
' service's data-arrival event, queues the request and starts an 8-second one-shot CheckTimer, and
' whichever of the reply handler or CheckTimeOut runs first unsubscribes and disposes the timer.
' Zonelst maps a combo index to a time-zone ID, so ini must run before Read and both directions
' translate the same way.
Imports TaldaLia
Imports Pub
Imports Host

Public Class frm_Door_EntrySettingBF

#Region "Init"

    ''' <summary>
    ''' Terminal whose connection channel is looked up before each request; it is also named in both
    ''' the read and the write request.
    ''' </summary>
    Private _TerminalID As Integer = 0
    ''' <summary>
    ''' Door number on that terminal, passed unchanged into both requests.
    ''' </summary>
    Private _DoorNo As Integer = 0

    ''' <summary>
    ''' FormatForm and SetLang run after InitializeComponent because they change the controls it
    ''' creates; the combo items are filled later, in Load.
    ''' </summary>
    Sub New(ByVal TerminalID As Integer, ByVal DoorNo As Integer)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        _TerminalID = TerminalID
        _DoorNo = DoorNo

        Formator.FormatForm(Me)
        SetLang()

    End Sub


    ''' <summary>
    ''' Closing while a read is pending cancels it silently: passing Nothing makes CheckTimeOut
    ''' unsubscribe the handler and dispose the timer without showing the timeout message. Any
    ''' exception here is ignored, so closing goes on.
    ''' </summary>
    Private Sub frm_Door_EntrySetting_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If CheckTimer IsNot Nothing Then
                CheckTimeOut(Nothing)
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' ini runs before Read so the combo items and Zonelst exist before a reply is mapped onto
    ''' them. Show makes the form visible before the request goes out.
    ''' </summary>
    Private Sub frm_Door_EntrySetting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ini()
        Me.Show()
        Read()
    End Sub
#End Region

#Region "Controls.. Ini()"

    ''' <summary>
    ''' Time-zone IDs in the order their rows were read. Index i here matches item i in every
    ''' time-zone combo box, which is how IDs become SelectedIndex values and back again.
    ''' </summary>
    Private Zonelst As New List(Of Integer)

    ''' <summary>
    ''' Fills every combo box. Any failure, such as from the database load, is shown in a message
    ''' and leaves the lists as far as they got.
    ''' </summary>
    Public Sub ini()
        Try
            Application.DoEvents()

            ' Each row's text is added to every ComboBox that is a direct child of the form,
            ' except the named non-time-zone ones, and its ID is added to Zonelst, so all
            ' time-zone combos and Zonelst share one order. Example: rows with IDs 0, 3 and 7 give
            ' Zonelst {0, 3, 7} and three items in each combo, with item 1 showing "[3]:" and the
            ' zone's name.
            Using dt As DataTable = DBStore.LoadTimeZone("")
                For Each dr As DataRow In dt.Rows
                    Dim str As String = "[" & dr("TimeZoneID") & "]:" & dr("Name")
                    For Each c As Control In Me.Controls
                        ' Matches on the exact type name, so only plain ComboBox controls are
                        ' considered.
                        If c.GetType.Name <> "ComboBox" Then Continue For
                        ' These combos hold fixed option lists filled below, not time zones.
                        Select Case c.Name
                            Case "cbo_AccessLogRecord", "cbo_DoorSensorMode"
                                Continue For
                            Case "cbo_MultipleBadgeTimeZoneIndex_Type", "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type", "cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type"
                                Continue For
                            Case "cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded"
                                Continue For
                            Case "cbo_RemoteGrantNeeded"
                                Continue For
                            Case "cbo_DualInterlockingChecking"
                                Continue For
                            Case "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out", "cbo_MultipleBadgeTimeZoneIndex_Type_Out"
                                Continue For
                            Case "cbo_DoorRelayEnergied"
                                Continue For
                        End Select
                        DirectCast(c, ComboBox).Items.Add(str)
                    Next
                    Zonelst.Add(dr("TimeZoneID"))
                Next
            End Using

            ' The fixed lists below are read and written by position: the SelectedIndex is the
            ' value exchanged with the terminal, so their item order must not change. For example,
            ' DoorSensorMode 0 is the first item and 1 is the second.
            cbo_DoorSensorMode.Items.Add(Lang.GetString("Form_Door_DoorSensorMode_NA"))
            cbo_DoorSensorMode.Items.Add(Lang.GetString("Form_Door_DoorSensorMode_Common"))

            cbo_AccessLogRecord.Items.Add(Lang.GetString("Form_Door_EntryLogRecordable_Ignore"))
            cbo_AccessLogRecord.Items.Add(Lang.GetString("Form_Door_EntryLogRecordable_Record"))
            cbo_AccessLogRecord.Items.Add(Lang.GetString("Form_Door_EntryLogRecordable_TA"))

            ' For the multiple-badge count combos, index 0 is two cards and index 1 is three.
            ' DisplayAsync and btn_Write_Click use that index directly.
            cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.Items.Add(Lang.GetString("Form_Door_CardNeeded_Two"))
            cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.Items.Add(Lang.GetString("Form_Door_CardNeeded_Three"))

            cbo_MultipleBadgeTimeZoneIndex_Type_Out.Items.Add(Lang.GetString("Form_Door_CardNeeded_Two"))
            cbo_MultipleBadgeTimeZoneIndex_Type_Out.Items.Add(Lang.GetString("Form_Door_CardNeeded_Three"))

            cbo_MultipleBadgeTimeZoneIndex_Type.Items.Add(Lang.GetString("Form_Door_CardNeeded_Two"))
            cbo_MultipleBadgeTimeZoneIndex_Type.Items.Add(Lang.GetString("Form_Door_CardNeeded_Three"))

            cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.Items.Add(Lang.GetString("Form_Door_CardNeeded_Two"))
            cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.Items.Add(Lang.GetString("Form_Door_CardNeeded_Three"))

            cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Items.Add(Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard_NotNeeded"))
            cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Items.Add(Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard_Needed"))

            ' Choosing index 2 here shows Panel1 through the SelectedIndexChanged handler.
            cbo_DoorRelayEnergied.Items.Add("None")
            cbo_DoorRelayEnergied.Items.Add("1 Relay")
            cbo_DoorRelayEnergied.Items.Add("2 Relay")


        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "Read And Write"

    ''' <summary>
    ''' Starts an asynchronous read. The result arrives through HandleGetDataEntity, or CheckTimeOut
    ''' fires after 8 seconds if no matching reply comes.
    ''' </summary>
    Public Sub Read()
        Application.DoEvents()

        Dim cid As String = String.Empty
        ' Without a channel the form stays open for viewing, but OK is disabled since nothing
        ' could be written.
        If Terminal.GetChannelID(cid, _TerminalID) = False Then
            btn_Write.Enabled = False
            MyBox.Show(Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim req As New Request.GetDoorSettingForBFRequest(_TerminalID, _DoorNo)
        Dim ea As New Service.ExecuteArgz(cid, req)
        ' Cancels a request still pending from an earlier Read().
        If IsNothing(CheckTimer) = False Then CheckTimeOut(Nothing)

        ' Removing before adding keeps the handler subscribed at most once, even if Read is called
        ' again.
        RemoveHandler Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
        AddHandler Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
        ' Period -1 makes the timer fire only once, 8000 ms from now. Its state is Me, which is
        ' not Nothing, so a real timeout shows the message while cancels that pass Nothing stay
        ' silent.
        CheckTimer = New Threading.Timer(AddressOf CheckTimeOut, Me, 8 * 1000, -1)

        ' The timer already exists when the request is sent, so a reply that arrives at once still
        ' finds a timer to dispose.
        SendingQueue.Send(ea)
    End Sub


    ''' <summary>
    ''' Receives every entity arrival on the service, so it ignores all but the GetDoorSettingForBF
    ''' reply. On a match it unsubscribes itself and stops the timer, so the timeout message does
    ''' not appear.
    ''' </summary>
    Public Sub HandleGetDataEntity(ByVal Ea As Service.ExecuteArgz)
        Try
            If Ea.CommandType <> Define.CommandType.GetDoorSettingForBF Then Exit Sub
            RemoveHandler Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
            ' BeginInvoke passes Ea as the sender so DisplayAsync runs on the form's own thread.
            ' If the form has no handle, the reply is dropped.
            If Me.IsHandleCreated Then BeginInvoke(New EventHandler(AddressOf DisplayAsync), New Object() {Ea, EventArgs.Empty})
            If IsNothing(CheckTimer) = False Then
                CheckTimer.Dispose()
                CheckTimer = Nothing
            End If
        Catch ex As Exception
            MyBox.Show(ex.ToString, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread with the ExecuteArgz as sender. A failed request shows its error
    ''' message instead of changing the controls.
    ''' </summary>
    Public Sub DisplayAsync(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim ea As Service.ExecuteArgz = sender
            Dim ent As Entity.GetDoorSettingForBFEntity = ea.CallbackEntity

            If ea.IsCompleted Then
                ' For each time-zone field, the combo index whose Zonelst entry equals the
                ' terminal's ID is selected. Example: with Zonelst {0, 3, 7} and
                ' CardOnlyTimeZoneIndex 7, index 2 is selected. An ID not in Zonelst leaves that
                ' combo as it was.
                For i As Integer = 0 To Zonelst.Count - 1
                    If ent.FirstSpecifiedCardINTimeZoneIndex = Zonelst(i) Then cbo_FirstSpecifiedCardINTimeZoneIndex.SelectedIndex = i
                    If ent.MultipleBadgeAndPersonalPasswordTimeZoneIndex = Zonelst(i) Then cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.SelectedIndex = i
                    If ent.MultipleBadgeTimeZoneIndex = Zonelst(i) Then cbo_MultipleBadgeTimeZoneIndex.SelectedIndex = i
                    If ent.CardAndAdminPasswordTimeZoneIndex = Zonelst(i) Then cbo_CardAndAdminPasswordTimeZoneIndex.SelectedIndex = i
                    If ent.AdminPasswordTimeZoneIndex = Zonelst(i) Then cbo_AdminPasswordTimeZoneIndex.SelectedIndex = i
                    If ent.CardAndPersonalPasswordTimeZoneIndex = Zonelst(i) Then cbo_CardAndPersonalPasswordTimeZoneIndex.SelectedIndex = i
                    If ent.CommonPasswordTimeZoneIndex = Zonelst(i) Then cbo_CommonPasswordTimeZoneIndex.SelectedIndex = i
                    If ent.CardOnlyTimeZoneIndex = Zonelst(i) Then cbo_CardOnlyTimeZoneIndex.SelectedIndex = i
                    If ent.CardOrCommonPasswordTimeZoneIndex = Zonelst(i) Then cbo_CardOrCommonPasswordTimeZoneIndex.SelectedIndex = i
                    If ent.LockReleaseTimeZoneIndex = Zonelst(i) Then cbo_LockReleaseTimeZoneIndex.SelectedIndex = i
                    If ent.ExitButtonTimeZoneIndex = Zonelst(i) Then cbo_ExitButtonTimeZoneIndex.SelectedIndex = i

                    If ent.FirstSpecifiedCardINTimeZoneIndex_Out = Zonelst(i) Then cbo_FirstSpecifiedCardINTimeZoneIndex_Out.SelectedIndex = i
                    If ent.MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out = Zonelst(i) Then cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex = i
                    If ent.MultipleBadgeTimeZoneIndex_Out = Zonelst(i) Then cbo_MultipleBadgeTimeZoneIndex_Out.SelectedIndex = i
                    If ent.CardAndAdminPasswordTimeZoneIndex_Out = Zonelst(i) Then cbo_CardAndAdminPasswordTimeZoneIndex_Out.SelectedIndex = i
                    If ent.AdminPasswordTimeZoneIndex_Out = Zonelst(i) Then cbo_AdminPasswordTimeZoneIndex_Out.SelectedIndex = i
                    If ent.CardAndPersonalPasswordTimeZoneIndex_Out = Zonelst(i) Then cbo_CardAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex = i
                    If ent.CommonPasswordTimeZoneIndex_Out = Zonelst(i) Then cbo_CommonPasswordTimeZoneIndex_Out.SelectedIndex = i
                    If ent.CardOnlyTimeZoneIndex_Out = Zonelst(i) Then cbo_CardOnlyTimeZoneIndex_Out.SelectedIndex = i
                    If ent.CardOrCommonPasswordTimeZoneIndex_Out = Zonelst(i) Then cbo_CardOrCommonPasswordTimeZoneIndex_Out.SelectedIndex = i
                Next

                ' These values are used directly as indexes, so each must fall within its combo's
                ' fixed list: 0 or 1 for the two-or-three-card types, 0 to 2 for AccessLogRecord.
                ' An index out of range, or a NumericUpDown value outside its Minimum and Maximum,
                ' throws. The catch then shows the error and the later fields stay unset.
                cbo_MultipleBadgeTimeZoneIndex_Type.SelectedIndex = ent.MultipleBadgeTimeZoneIndex_DoubleTriple
                cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.SelectedIndex = ent.MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple
                cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.SelectedIndex = ent.LockReleaseTimeZoneIndex_AfterFirstCardNeeded
                nup_AntiPassBackINLevel.Value = ent.AntiPassBackINLevel
                nup_AntiPassBackOutLevel.Value = ent.AntiPassBackOutLevel
                nup_LockReleaseTime.Value = ent.LockReleaseTime
                nup_DoorOpenDelayTime.Value = ent.DoorOpenDelayTime
                cbo_AccessLogRecord.SelectedIndex = ent.AccessLogRecord
                cbo_DoorSensorMode.SelectedIndex = ent.DoorSensorMode


                ' StillOpenDelayTime is shown in nup_DoorRelayDelayTime and written back from it.
                nup_DoorRelayDelayTime.Value = ent.StillOpenDelayTime

                nup_LockReleaseTime_Out.Value = ent.LockReleaseTime_Out
                nup_DoorOpenDelayTime_Out.Value = ent.DoorOpenDelayTime_Out
                ' Setting this raises SelectedIndexChanged, which shows Panel1 only for index 2.
                cbo_DoorRelayEnergied.SelectedIndex = ent.DoorRelayEnergized
                cbo_MultipleBadgeTimeZoneIndex_Type_Out.SelectedIndex = ent.MultipleBadgeTimeZoneIndex_DoubleTriple_Out
                cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.SelectedIndex = ent.MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple_Out

            Else
                MyBox.Show(ea.ErrorMessage, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Not Nothing only while a Read is awaiting its reply. It is shared by Read, the reply
    ''' handler, the timer callback and FormClosing.
    ''' </summary>
    Private CheckTimer As System.Threading.Timer

    ''' <summary>
    ''' Called by the timer on a thread-pool thread with obj = Me, or directly with Nothing to
    ''' cancel a pending read. Interlocked.Exchange lets only the first caller take the timer, so a
    ''' second call, or a call after the reply, exits without a second dispose or message.
    ''' </summary>
    Public Sub CheckTimeOut(ByVal obj As Object)
        RemoveHandler Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
        Dim t As System.Threading.Timer = System.Threading.Interlocked.Exchange(CheckTimer, Nothing)
        If t Is Nothing Then Exit Sub
        t.Dispose()
        ' No message is shown for a silent cancel, and none once the form has no handle, since
        ' BeginInvoke would then throw.
        If obj Is Nothing OrElse Not Me.IsHandleCreated Then Exit Sub
        ' When called from the timer thread, the message is queued onto the UI thread.
        If Me.InvokeRequired Then
            BeginInvoke(New MethodInvoker(AddressOf ShowTimeOutMessage))
        Else
            ShowTimeOutMessage()
        End If
    End Sub

    Private Sub ShowTimeOutMessage()
        MyBox.Show(Lang.GetString("Message_Request_TimeOut"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

#End Region

#Region "Button"

    ''' <summary>
    ''' Builds one DoorPara per setting and sends them all in a single request. The five-argument
    ''' form carries the in-direction zone ID and count type, then the out-direction pair. Fields
    ''' without a count type pass 0.
    ''' </summary>
    Private Sub btn_Write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Write.Click
        Try
            Dim cid As String = String.Empty
            If Terminal.GetChannelID(cid, _TerminalID) = False Then
                MyBox.Show(Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim lst As New List(Of Request.DoorSettingForBFRequest.DoorPara)
            ' Zone combos are translated back to IDs through Zonelst, the reverse of DisplayAsync.
            ' If any zone combo has no selection, its index is -1 and the lookup throws, so the
            ' catch shows the error and nothing is sent.
            lst.Add(New Request.DoorSettingForBFRequest.DoorPara(Request.DoorSettingForBFRequest.ParameterType.FirstSpecifiedCardINTimeZoneIndex, Zonelst(cbo_FirstSpecifiedCardINTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_FirstSpecifiedCardINTimeZoneIndex_Out.SelectedIndex), 0))
            lst.Add(New Request.DoorSettingForBFRequest.DoorPara(Request.DoorSettingForBFRequest.ParameterType.MultipleBadgeAndPersonalPasswordTimeZoneIndex, Zonelst(cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.SelectedIndex), cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.SelectedIndex, Zonelst(cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex), cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.SelectedIndex))
            lst.Add(New Request.DoorSettingForBFRequest.DoorPara(Request.DoorSettingForBFRequest.ParameterType.MultipleBadgeTimeZoneIndex, Zonelst(cbo_MultipleBadgeTimeZoneIndex.SelectedIndex), cbo_MultipleBadgeTimeZoneIndex_Type.SelectedIndex, Zonelst(cbo_MultipleBadgeTimeZoneIndex_Out.SelectedIndex), cbo_MultipleBadgeTimeZoneIndex_Type_Out.SelectedIndex))
            lst.Add(New Request.DoorSettingForBFRequest.DoorPara(Request.DoorSettingForBFRequest.ParameterType.CardAndAdminPasswordTimeZoneIndex, Zonelst(cbo_CardAndAdminPasswordTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_CardAndAdminPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            lst.Add(New Request.DoorSettingForBFRequest.DoorPara(Request.DoorSettingForBFRequest.ParameterType.AdminPasswordTimeZoneIndex, Zonelst(cbo_AdminPasswordTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_AdminPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            lst.Add(New Request.DoorSettingForBFRequest.DoorPara(Request.DoorSettingForBFRequest.ParameterType.CardAndPersonalPasswordTimeZoneIndex, Zonelst(cbo_CardAndPersonalPasswordTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_CardAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            lst.Add(New Request.DoorSettingForBFRequest.DoorPara(Request.DoorSettingForBFRequest.ParameterType.CommonPasswordTimeZoneIndex, Zonelst(cbo_CommonPasswordTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_CommonPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            lst.Add(New Request.DoorSettingForBFRequest.DoorPara(Request.DoorSettingForBFRequest.ParameterType.CardOnlyTimeZoneIndex, Zonelst(cbo_CardOnlyTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_CardOnlyTimeZoneIndex_Out.SelectedIndex), 0))
            lst.Add(New Request.DoorSettingForBFRequest.DoorPara(Request.DoorSettingForBFRequest.ParameterType.CardOrCommonPasswordTimeZoneIndex, Zonelst(cbo_CardOrCommonPasswordTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_CardOrCommonPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            ' Lock release passes the zone ID and the first-card choice (0 not needed, 1 needed),
            ' with no out-direction pair.
            lst.Add(New Request.DoorSettingForBFRequest.DoorPara(Request.DoorSettingForBFRequest.ParameterType.LockReleaseTimeZoneIndex, Zonelst(cbo_LockReleaseTimeZoneIndex.SelectedIndex), cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.SelectedIndex))
            lst.Add(New Request.DoorSettingForBFRequest.DoorPara(Request.DoorSettingForBFRequest.ParameterType.ExitButtonTimeZoneIndex, Zonelst(cbo_ExitButtonTimeZoneIndex.SelectedIndex), 0))
            ' Both anti-passback levels travel in one parameter, in level first and out level
            ' second. The NumericUpDown Decimal values are converted with CInt.
            lst.Add(New Request.DoorSettingForBFRequest.DoorPara(Request.DoorSettingForBFRequest.ParameterType.AntiPassBackLevel, CInt(nup_AntiPassBackINLevel.Value), CInt(nup_AntiPassBackOutLevel.Value)))
            lst.Add(New Request.DoorSettingForBFRequest.DoorPara(Request.DoorSettingForBFRequest.ParameterType.LockReleaseTime, CInt(nup_LockReleaseTime.Value), 0))
            lst.Add(New Request.DoorSettingForBFRequest.DoorPara(Request.DoorSettingForBFRequest.ParameterType.DoorOpenDelayTime, CInt(nup_DoorOpenDelayTime.Value), 0))
            lst.Add(New Request.DoorSettingForBFRequest.DoorPara(Request.DoorSettingForBFRequest.ParameterType.AccessLogRecord, cbo_AccessLogRecord.SelectedIndex, 0))
            lst.Add(New Request.DoorSettingForBFRequest.DoorPara(Request.DoorSettingForBFRequest.ParameterType.DoorSensorMode, cbo_DoorSensorMode.SelectedIndex, 0))
            lst.Add(New Request.DoorSettingForBFRequest.DoorPara(Request.DoorSettingForBFRequest.ParameterType.StillOpenDelayTime, CInt(nup_DoorRelayDelayTime.Value), 0))

            lst.Add(New Request.DoorSettingForBFRequest.DoorPara(Request.DoorSettingForBFRequest.ParameterType.DoorRelayEnergized, cbo_DoorRelayEnergied.SelectedIndex, 0))
            lst.Add(New Request.DoorSettingForBFRequest.DoorPara(Request.DoorSettingForBFRequest.ParameterType.LockReleaseTime_Out, CInt(nup_LockReleaseTime_Out.Value), 0))
            lst.Add(New Request.DoorSettingForBFRequest.DoorPara(Request.DoorSettingForBFRequest.ParameterType.DoorOpenDelayTime_Out, CInt(nup_DoorOpenDelayTime_Out.Value), 0))


            Dim req As New Request.DoorSettingForBFRequest(_TerminalID, _DoorNo, lst)
            Dim ea As New Service.ExecuteArgz(cid, req)
            Dim lsts As New List(Of Service.ExecuteArgz)
            lsts.Add(ea)

            ' Executor builds a dialog that runs the request. This form closes once that dialog is
            ' dismissed, whatever the result.
            Dim frms As Form = Executor.CreateForm(lsts, Nothing, "")
            frms.ShowDialog()
            Me.Close()

        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "Lang"
    ''' <summary>
    ''' Time-zone labels carry an L1 to L9 prefix in front of the translated text.
    ''' </summary>
    Public Sub SetLang()

        Me.Text = Lang.GetString("Form_Door_DoorConfigure")
        lbl_FirstCardIn_TZ.Text = "L9 " & Lang.GetString("Form_Door_FirstFingerprintIn_TimeZone")
        lbl_MultiCardAndPersonalPassword_TZ.Text = "L8 " & Lang.GetString("Form_Door_MultiFingerprint_TimeZone")
        lbl_MultiCard_TZ.Text = "L7 " & Lang.GetString("Form_Door_MultiCard_TimeZone")
        lbl_CardAndAdminPassword_TZ.Text = "L6 " & Lang.GetString("Form_Door_CardAndAdminPasswordAndFingerprint_TimeZone")
        lbl_AdminPassword_TZ.Text = "L5 " & Lang.GetString("Form_Door_FingerprintAndPersonalPassword_TimeZone")
        lbl_CardAndPersonalPassword_TZ.Text = "L4 " & Lang.GetString("Form_Door_CardAndPassword_Or_CardAndFingerprint_TimeZone")
        lbl_Password_TZ.Text = "L3 " & Lang.GetString("Form_Door_PasswordOrFingerprint_TimeZone")
        lbl_Card_TZ.Text = "L2 " & Lang.GetString("Form_Door_Card_TimeZone")
        lbl_CardOrPassword_TZ.Text = "L1 " & Lang.GetString("Form_Door_CardOrPasswordOrFingerprint_TimeZone")

        lbl_LockRelease_TZ.Text = Lang.GetString("Form_Door_LockRelease_TimeZone")
        lbl_LockRelease_TZ_FirstCard.Text = Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard")
        lbl_ExitButton_TZ.Text = Lang.GetString("Form_Door_ExitButton_TimeZone")
        lbl_AntiPassBack_Level.Text = Lang.GetString("Form_Door_AntiPassBack_Level")
        lbl_AntiPassBack_Level_In.Text = Lang.GetString("Form_Door_AntiPassBack_Level_In")
        lbl_AntiPassBack_Level_Out.Text = Lang.GetString("Form_Door_AntiPassBack_Level_Out")
        lbl_DoorCloseDelayTime.Text = Lang.GetString("Form_Door_DoorOpenDelayTime")
        lbl_DoorCloseDelayTime_Unit.Text = Lang.GetString("DateTime_Second")
        lbl_DoorCloseDelayTime_Unit_Out.Text = Lang.GetString("DateTime_Second")
        lbl_DoorOpenDelayTime.Text = Lang.GetString("Form_Door_DoorCloseDelayTime")
        lbl_DoorOpenDelayTime_Unit.Text = Lang.GetString("DateTime_Second")
        lbl_DoorOpenDelayTime_Unit_Out.Text = Lang.GetString("DateTime_Second")

        lbl_EntryLogRecordable.Text = Lang.GetString("Form_Door_EntryLogRecordable")
        lbl_DoorSensorMode.Text = Lang.GetString("Form_Door_DoorSensorMode")

        lbl_In.Text = Lang.GetString("Form_Door_DirectionIn")
        lbl_Out.Text = Lang.GetString("Form_Door_DirectionOut")
        lbl_DoorRelayEnergied.Text = Lang.GetString("Form_Door_EnableRelay")
        ' Copies the unit text set above, so it must stay after that assignment.
        lblSec2.Text = lbl_DoorCloseDelayTime_Unit.Text
        lbl_DoorRelayDelayTime.Text = Lang.GetString("Form_Door_StillOpenDelayTime")
        btn_Write.Text = Lang.GetString("Form_Button_OK")
        btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")

    End Sub
#End Region


    ''' <summary>
    ''' Panel1 is visible only when the third item, "2 Relay", is chosen. This handler also runs
    ''' when DisplayAsync sets the index.
    ''' </summary>
    Private Sub cbo_DoorRelayEnergied_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_DoorRelayEnergied.SelectedIndexChanged
        If cbo_DoorRelayEnergied.SelectedIndex = 2 Then
            Panel1.Visible = True
        Else
            Panel1.Visible = False
        End If
    End Sub
End Class
