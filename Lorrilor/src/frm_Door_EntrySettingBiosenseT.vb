' Edits one door's entry settings on one terminal. The form loads the time zone list from the
' local store into its combo boxes, asks the terminal for the door's current settings, and fills
' the controls when the reply arrives. Read sends the request and arms an eight-second one-shot
' timer. HandleGetDataEntity and CheckTimeOut each claim that timer through an atomic swap, so
' whichever runs first finishes the request. The reply is marshalled to the UI thread and shown by
' DisplayAsync, and the write button packs every control back into parameter records, sends them
' through a modal executor form, then closes this form.
Imports TaldaLia.Entity.GetDoorSettingForBFEntity
Imports TaldaLia.Service
Public Class frm_Door_EntrySettingBiosenseT
    ''' <summary>
    ''' Terminal and door come from the constructor, and both go into every request the form sends.
    ''' </summary>
    Private _TerminalID As Int32 = 0
    Private _DoorNo As Int32 = 0
    ''' <summary>
    ''' Time zone IDs in the same order as the items ini adds to the time zone combo boxes, so a
    ''' combo's SelectedIndex i maps to Zonelst(i) and back. Example: if the store returns IDs 1, 4,
    ''' 7, index 2 means ID 7.
    ''' </summary>
    Private Zonelst As New List(Of Int32)
    ''' <summary>
    ''' Non-Nothing while a read is outstanding. Whoever swaps it to Nothing through
    ''' Interlocked.Exchange owns its disposal.
    ''' </summary>
    Private CheckTimer As System.Threading.Timer

    ''' <summary>
    ''' Stores the target and applies shared formatting and localized captions. The combo lists and
    ''' the read wait until Load.
    ''' </summary>
    Public Sub New(ByVal TerminalID As Int32, ByVal DoorNo As Int32)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _TerminalID = TerminalID
        _DoorNo = DoorNo

        Formator.FormatForm(Me)
        SetLang()
    End Sub

    ''' <summary>
    ''' If a read is still pending, the timer is torn down and the handler removed here.
    ''' Exceptions are swallowed so closing is never blocked.
    ''' </summary>
    Private Sub frm_Door_EntrySetting_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Not CheckTimer Is Nothing Then
                CheckTimeOut(Nothing)
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' The lists are filled before Read so DisplayAsync selects indexes that already exist. Show
    ''' makes the form visible before the request goes out.
    ''' </summary>
    Private Sub frm_Door_EntrySetting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call ini()
        Me.Show()
        Call Read()
    End Sub

    ''' <summary>
    ''' Adds one "[ID]:Name" item per time zone row to every combo box directly on the form except
    ''' the named ones, which get fixed option lists below. Only Me.Controls is walked, so combo
    ''' boxes nested inside panels or group boxes get no time zone items here.
    ''' </summary>
    Public Sub ini()
        Try
            ' Lets pending paint messages run so the form is drawn before the store query.
            Application.DoEvents()
            Dim dt As DataTable = DBStore.LoadTimeZone("")
            Using (dt)
                For Each dr As DataRow In dt.Rows
                    ' Example: a row with TimeZoneID 3 and Name Night becomes "[3]:Night".
                    Dim tmp As String = "[" & dr("TimeZoneID") & "]:" & dr("Name")
                    For Each c As Control In Me.Controls
                        ' Compares the runtime type name, so only plain ComboBox instances match
                        ' and subclasses are skipped.
                        If c.GetType().Name <> "ComboBox" Then Continue For
                        Select Case (c.Name)
                            ' These combos hold option lists, not time zones. Their SelectedIndex
                            ' is sent as a raw value, so they must not receive zone items.
                            Case "cbo_AccessLogRecord", "cbo_DoorSensorMode", "cbo_MultipleBadgeTimeZoneIndex_Type", "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type", "cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type", "cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded", "cbo_RemoteGrantNeeded", "cbo_DualInterlockingChecking", "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out", "cbo_MultipleBadgeTimeZoneIndex_Type_Out", "cbo_DoorRelayEnergied"
                                Continue For
                        End Select
                        CType(c, ComboBox).Items.Add(tmp)
                    Next
                    ' Added once per row, after all combos, which keeps Zonelst index i aligned
                    ' with item i in each time zone combo.
                    Zonelst.Add(dr("TimeZoneID"))
                Next
            End Using

            ' Item order is the value, because SelectedIndex is copied to and from the entity
            ' fields directly. Here 0 is NA and 1 is Common, and below Ignore, Record and TA are
            ' 0, 1 and 2. Reordering these Adds changes what is read and sent.
            cbo_DoorSensorMode.Items.Add(Pub.Lang.GetString("Form_Door_DoorSensorMode_NA"))
            cbo_DoorSensorMode.Items.Add(Pub.Lang.GetString("Form_Door_DoorSensorMode_Common"))
            cbo_AccessLogRecord.Items.Add(Pub.Lang.GetString("Form_Door_EntryLogRecordable_Ignore"))
            cbo_AccessLogRecord.Items.Add(Pub.Lang.GetString("Form_Door_EntryLogRecordable_Record"))
            cbo_AccessLogRecord.Items.Add(Pub.Lang.GetString("Form_Door_EntryLogRecordable_TA"))

            ' In each multiple-badge type combo, index 0 is the Two text and 1 the Three text,
            ' matching the *_DoubleTriple fields of the entity.
            cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Two"))
            cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Three"))

            cbo_MultipleBadgeTimeZoneIndex_Type_Out.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Two"))
            cbo_MultipleBadgeTimeZoneIndex_Type_Out.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Three"))

            cbo_MultipleBadgeTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Two"))
            cbo_MultipleBadgeTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Three"))

            cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Two"))
            cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Three"))

            cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Items.Add(Pub.Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard_NotNeeded"))
            cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Items.Add(Pub.Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard_Needed"))

            ' Index 0 is the lock text and 1 the bell text. The index goes to RelayModeForBiosense
            ' on write.
            With cbo_DoorRelayEnergied
                .Items.Add(Pub.Lang.GetString("Form_Door_DoorLock"))
                .Items.Add(Pub.Lang.GetString("Form_Door_DoorBell"))
            End With
        Catch ex As Exception
            ' Items added before a failure stay in place.
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Sends one read request for the door and waits for the reply through the entity event. If the
    ''' terminal has no channel, it returns early and disables the write button.
    ''' </summary>
    Public Sub Read()
        Application.DoEvents()
        Dim channelid As String = String.Empty
        ' A False result means no channel for the terminal. On success, channelid is the route
        ' used for the request below.
        If Terminal.GetChannelID(channelid, _TerminalID) = False Then
            btn_Write.Enabled = False
            MyBox.Show(Pub.Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim r As New TaldaLia.Request.GetDoorSettingForBFRequest(_TerminalID, _DoorNo)
        Dim ea As New TaldaLia.Service.ExecuteArgz(channelid, r)

        '检测超时
        If Not IsNothing(CheckTimer) Then CheckTimeOut(Nothing)

        ' Removing before adding keeps a single subscription even if Read runs twice, since a
        ' second handler would post two displays. Any earlier pending timer has just been
        ' cancelled without a prompt.
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
        AddHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
        ' One-shot: due in 8000 ms, and period -1 means no repeat. The form is passed as state so
        ' CheckTimeOut gets a non-Nothing obj and shows the prompt. Handler and timer are set
        ' before Send so a fast reply is not missed.
        CheckTimer = New System.Threading.Timer(AddressOf CheckTimeOut, Me, 8000, -1)

        ' The request is only queued here, and the reply comes back through
        ' OnEntityDataArrivalEvent.
        Host.SendingQueue.Send(ea)
    End Sub


    ''' <summary>
    ''' Raised for every entity arrival, possibly off the UI thread. Replies of other command types
    ''' return early and keep the subscription. A matching reply unsubscribes, queues DisplayAsync
    ''' on the UI thread, and disposes the timer unless the timeout already claimed it.
    ''' </summary>
    Public Sub HandleGetDataEntity(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        Try
            If Ea.CommandType <> TaldaLia.Define.CommandType.GetDoorSettingForBF Then Return
            RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity

            ' BeginInvoke needs a window handle, and without one the reply is dropped. Ea travels
            ' as the sender argument of the EventHandler.
            If Me.IsHandleCreated Then
                Me.BeginInvoke(New EventHandler(AddressOf DisplayAsync), New Object() {Ea, EventArgs.Empty})
            End If
            ' Atomic swap: if CheckTimeOut already took the timer, t is Nothing and nothing is
            ' disposed twice.
            Dim t As System.Threading.Timer = System.Threading.Interlocked.Exchange(CheckTimer, Nothing)
            If Not IsNothing(t) Then
                t.Dispose()
            End If
        Catch ex As Exception
            MyBox.Show(ex.ToString, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. On a completed request, each time zone combo is set to the position
    ''' of the received zone ID in Zonelst. The remaining fields are indexes or numbers copied as
    ''' they are.
    ''' </summary>
    Public Sub DisplayAsync(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim Ea As TaldaLia.Service.ExecuteArgz = sender
            Dim Entity As TaldaLia.Entity.GetDoorSettingForBFEntity = Ea.CallbackEntity
            If Ea.IsCompleted = True Then
                ' Scans every entry, so with duplicate IDs the last match wins, and an ID not in
                ' Zonelst leaves that combo's selection unchanged. Example: Zonelst 1, 4, 7 and
                ' CardOnlyTimeZoneIndex 4 select index 1.
                For i As Int32 = 0 To Zonelst.Count - 1
                    If Entity.FirstSpecifiedCardINTimeZoneIndex = Zonelst.Item(i) Then
                        cbo_FirstSpecifiedCardINTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.MultipleBadgeAndPersonalPasswordTimeZoneIndex = Zonelst.Item(i) Then
                        cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.MultipleBadgeTimeZoneIndex = Zonelst.Item(i) Then
                        cbo_MultipleBadgeTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.CardAndAdminPasswordTimeZoneIndex = Zonelst.Item(i) Then
                        cbo_CardAndAdminPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.AdminPasswordTimeZoneIndex = Zonelst.Item(i) Then
                        cbo_AdminPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.CardAndPersonalPasswordTimeZoneIndex = Zonelst.Item(i) Then
                        cbo_CardAndPersonalPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.CommonPasswordTimeZoneIndex = Zonelst.Item(i) Then
                        cbo_CommonPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.CardOnlyTimeZoneIndex = Zonelst.Item(i) Then
                        cbo_CardOnlyTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.CardOrCommonPasswordTimeZoneIndex = Zonelst.Item(i) Then
                        cbo_CardOrCommonPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.LockReleaseTimeZoneIndex = Zonelst.Item(i) Then
                        cbo_LockReleaseTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.ExitButtonTimeZoneIndex = Zonelst.Item(i) Then
                        cbo_ExitButtonTimeZoneIndex.SelectedIndex = i
                    End If
                    '可重复
                    If Entity.FirstSpecifiedCardINTimeZoneIndex_Out = Zonelst.Item(i) Then
                        cbo_FirstSpecifiedCardINTimeZoneIndex_Out.SelectedIndex = i
                    End If
                    If Entity.MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out = Zonelst.Item(i) Then
                        cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex = i
                    End If
                    If Entity.MultipleBadgeTimeZoneIndex_Out = Zonelst.Item(i) Then
                        cbo_MultipleBadgeTimeZoneIndex_Out.SelectedIndex = i
                    End If
                    If Entity.CardAndAdminPasswordTimeZoneIndex_Out = Zonelst.Item(i) Then
                        cbo_CardAndAdminPasswordTimeZoneIndex_Out.SelectedIndex = i
                    End If
                    If Entity.AdminPasswordTimeZoneIndex_Out = Zonelst.Item(i) Then
                        cbo_AdminPasswordTimeZoneIndex_Out.SelectedIndex = i
                    End If
                    If Entity.CardAndPersonalPasswordTimeZoneIndex_Out = Zonelst.Item(i) Then
                        cbo_CardAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex = i
                    End If
                    If Entity.CommonPasswordTimeZoneIndex_Out = Zonelst.Item(i) Then
                        cbo_CommonPasswordTimeZoneIndex_Out.SelectedIndex = i
                    End If
                    If Entity.CardOnlyTimeZoneIndex_Out = Zonelst.Item(i) Then
                        cbo_CardOnlyTimeZoneIndex_Out.SelectedIndex = i
                    End If
                    If Entity.CardOrCommonPasswordTimeZoneIndex_Out = Zonelst.Item(i) Then
                        cbo_CardOrCommonPasswordTimeZoneIndex_Out.SelectedIndex = i
                    End If
                Next
                ' Raw indexes: a value beyond a combo's item count, or a NumericUpDown value
                ' outside its Minimum to Maximum range, throws. The Catch then shows the message,
                ' and the assignments after it are skipped.
                cbo_MultipleBadgeTimeZoneIndex_Type.SelectedIndex = Entity.MultipleBadgeTimeZoneIndex_DoubleTriple
                cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.SelectedIndex = Entity.MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple
                cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.SelectedIndex = Entity.LockReleaseTimeZoneIndex_AfterFirstCardNeeded

                nup_AntiPassBackINLevel.Value = Entity.AntiPassBackINLevel
                nup_AntiPassBackOutLevel.Value = Entity.AntiPassBackOutLevel
                nup_LockReleaseTime.Value = Entity.LockReleaseTime
                nup_DoorOpenDelayTime.Value = Entity.DoorOpenDelayTime

                cbo_AccessLogRecord.SelectedIndex = Entity.AccessLogRecord
                cbo_DoorSensorMode.SelectedIndex = Entity.DoorSensorMode

                ' StillOpenDelayTime is shown in the relay delay box, and the write button reads
                ' it back from the same box.
                nup_DoorRelayDelayTime.Value = Entity.StillOpenDelayTime
                nup_LockReleaseTime_Out.Value = Entity.LockReleaseTime_Out
                nup_DoorOpenDelayTime_Out.Value = Entity.DoorOpenDelayTime_Out

                ' Setting this raises SelectedIndexChanged, which updates Panel1's visibility.
                cbo_DoorRelayEnergied.SelectedIndex = Entity.RelayModeForBiosense
                cbo_MultipleBadgeTimeZoneIndex_Type_Out.SelectedIndex = Entity.MultipleBadgeTimeZoneIndex_DoubleTriple_Out
                cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.SelectedIndex = Entity.MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple_Out
            Else
                ' On an incomplete request, the service's error text is shown and no control
                ' changes.
                MyBox.Show(Ea.ErrorMessage, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Called by the timer on a pool thread, and directly from FormClosing and Read when a request
    ''' is still pending. Only the timer's call shows the timeout message.
    ''' </summary>
    Public Sub CheckTimeOut(ByVal obj As Object)
        ' Unsubscribes even when the timer was already claimed, so a reply arriving after a
        ' timeout is no longer handled by this form.
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
        ' Whoever swaps the timer out first owns it. A second caller finds Nothing and returns, so
        ' the prompt shows at most once per request.
        Dim t As System.Threading.Timer = System.Threading.Interlocked.Exchange(CheckTimer, Nothing)
        If t Is Nothing Then Exit Sub
        t.Dispose()
        If obj Is Nothing Then Exit Sub
        ' On the timer path this runs on a thread pool thread, not the UI thread.
        MyBox.Show(Pub.Lang.GetString("Message_Request_TimeOut"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Builds one DoorPara per setting from the current controls and sends them all as a single
    ''' write request. Time zone combos map back to IDs through Zonelst, and option combos send
    ''' their SelectedIndex. A combo with no selection has SelectedIndex -1, so Zonelst.Item throws;
    ''' the Catch shows the message and the form stays open.
    ''' </summary>
    Private Sub btn_Write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Write.Click
        Try
            Dim channelid As String = String.Empty
            If Terminal.GetChannelID(channelid, _TerminalID) = False Then
                MyBox.Show(Pub.Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' In the five-argument entries the values run in-direction zone ID, in-direction type
            ' index, out-direction zone ID, out-direction type index, with 0 where a setting has
            ' no type combo. Example: with Zonelst 1, 4, 7 and index 2 selected, the zone sent is
            ' 7.
            Dim F_Value As New List(Of TaldaLia.Request.DoorSettingForBFRequest.DoorPara)

            F_Value.Add(New  _
             TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.FirstSpecifiedCardINTimeZoneIndex, _
             Zonelst.Item(cbo_FirstSpecifiedCardINTimeZoneIndex.SelectedIndex), 0, _
             Zonelst.Item(cbo_FirstSpecifiedCardINTimeZoneIndex_Out.SelectedIndex), 0 _
             ))

            F_Value.Add(New  _
             TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.MultipleBadgeAndPersonalPasswordTimeZoneIndex, _
             Zonelst.Item(cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.SelectedIndex), _
             cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.SelectedIndex, _
             Zonelst.Item(cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex), cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.SelectedIndex  _
             ))

            F_Value.Add(New  _
             TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.MultipleBadgeTimeZoneIndex, _
             Zonelst.Item(cbo_MultipleBadgeTimeZoneIndex.SelectedIndex), _
             cbo_MultipleBadgeTimeZoneIndex_Type.SelectedIndex, _
             Zonelst.Item(cbo_MultipleBadgeTimeZoneIndex_Out.SelectedIndex), _
             cbo_MultipleBadgeTimeZoneIndex_Type_Out.SelectedIndex _
             ))

            F_Value.Add(New  _
             TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.CardAndAdminPasswordTimeZoneIndex, _
             Zonelst.Item(cbo_CardAndAdminPasswordTimeZoneIndex.SelectedIndex), 0, _
             Zonelst.Item(cbo_CardAndAdminPasswordTimeZoneIndex_Out.SelectedIndex), 0 _
             ))

            F_Value.Add(New  _
             TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.AdminPasswordTimeZoneIndex, _
             Zonelst.Item(cbo_AdminPasswordTimeZoneIndex.SelectedIndex), 0, _
             Zonelst.Item(cbo_AdminPasswordTimeZoneIndex_Out.SelectedIndex), 0 _
             ))

            F_Value.Add(New  _
             TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.CardAndPersonalPasswordTimeZoneIndex, _
             Zonelst.Item(cbo_CardAndPersonalPasswordTimeZoneIndex.SelectedIndex), 0, _
             Zonelst.Item(cbo_CardAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex), 0 _
             ))

            F_Value.Add(New  _
             TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.CommonPasswordTimeZoneIndex, _
             Zonelst.Item(cbo_CommonPasswordTimeZoneIndex.SelectedIndex), 0, _
             Zonelst.Item(cbo_CommonPasswordTimeZoneIndex_Out.SelectedIndex), 0 _
             ))

            F_Value.Add(New  _
             TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.CardOnlyTimeZoneIndex, _
             Zonelst.Item(cbo_CardOnlyTimeZoneIndex.SelectedIndex), 0, _
             Zonelst.Item(cbo_CardOnlyTimeZoneIndex_Out.SelectedIndex), 0 _
             ))

            F_Value.Add(New  _
             TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.CardOrCommonPasswordTimeZoneIndex, _
             Zonelst.Item(cbo_CardOrCommonPasswordTimeZoneIndex.SelectedIndex), 0, _
             Zonelst.Item(cbo_CardOrCommonPasswordTimeZoneIndex_Out.SelectedIndex), 0 _
             ))
            ' Lock release and exit button have no out-direction combo, so these entries take two
            ' values: the zone ID, then the first-card option index or 0.
            F_Value.Add(New  _
             TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.LockReleaseTimeZoneIndex, _
             Zonelst.Item(cbo_LockReleaseTimeZoneIndex.SelectedIndex), cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.SelectedIndex _
             ))

            F_Value.Add(New  _
             TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.ExitButtonTimeZoneIndex, _
             Zonelst.Item(cbo_ExitButtonTimeZoneIndex.SelectedIndex), 0 _
             ))

            ' Both levels travel in one entry, in-direction first. Convert.ToInt32 rounds the
            ' Decimal to the nearest integer, ties to even.
            F_Value.Add(New  _
             TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.AntiPassBackLevel, _
             Convert.ToInt32(nup_AntiPassBackINLevel.Value), Convert.ToInt32(nup_AntiPassBackOutLevel.Value) _
             ))

            F_Value.Add(New  _
             TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.LockReleaseTime, _
             Convert.ToInt32(nup_LockReleaseTime.Value), 0))

            F_Value.Add(New  _
             TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.DoorOpenDelayTime, _
             Convert.ToInt32(nup_DoorOpenDelayTime.Value), 0))

            F_Value.Add(New  _
             TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.AccessLogRecord, _
             cbo_AccessLogRecord.SelectedIndex, 0 _
             ))

            F_Value.Add(New  _
             TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.DoorSensorMode, _
             cbo_DoorSensorMode.SelectedIndex, 0 _
             ))

            ' The relay delay box supplies the StillOpenDelayTime value that DisplayAsync put
            ' there.
            F_Value.Add(New  _
             TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.StillOpenDelayTime, _
             Convert.ToInt32(nup_DoorRelayDelayTime.Value), 0))

            F_Value.Add(New  _
             TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.LockReleaseTime_Out, _
             Convert.ToInt32(nup_LockReleaseTime_Out.Value), 0))

            F_Value.Add(New  _
             TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.DoorOpenDelayTime_Out, _
             Convert.ToInt32(nup_DoorOpenDelayTime_Out.Value), 0))

            F_Value.Add(New  _
             TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.RelayModeForBiosense, _
             cbo_DoorRelayEnergied.SelectedIndex, 0 _
             ))
            ' All entries go to the terminal and door given to the constructor in one request.
            Dim r As New TaldaLia.Request.DoorSettingForBFRequest(_TerminalID, _DoorNo, F_Value)
            Dim ea As New TaldaLia.Service.ExecuteArgz(channelid, r)
            Dim l As New List(Of TaldaLia.Service.ExecuteArgz)
            l.Add(ea)
            ' The executor form runs the request list modally. This form closes once that dialog
            ' returns, whatever the outcome.
            Dim frm As Form = Executor.CreateForm(l, Nothing, "")
            frm.ShowDialog()
            Me.Close()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Applies localized text to the caption, labels and buttons. The nine mode time zone rows get
    ''' prefixes from L9 down to L1 ahead of their text, in this order.
    ''' </summary>
    Public Sub SetLang()
        Me.Text = Pub.Lang.GetString("Form_Door_DoorConfigure")
        lbl_FirstCardIn_TZ.Text = "L9 " & Pub.Lang.GetString("Form_Door_FirstFingerprintIn_TimeZone")
        lbl_MultiCardAndPersonalPassword_TZ.Text = "L8 " & Pub.Lang.GetString("Form_Door_MultiFingerprint_TimeZone")
        lbl_MultiCard_TZ.Text = "L7 " & Pub.Lang.GetString("Form_Door_MultiCard_TimeZone")
        lbl_CardAndAdminPassword_TZ.Text = "L6 " & Pub.Lang.GetString("Form_Door_CardAndAdminPasswordAndFingerprint_TimeZone")
        lbl_AdminPassword_TZ.Text = "L5 " & Pub.Lang.GetString("Form_Door_FingerprintAndPersonalPassword_TimeZone")
        lbl_CardAndPersonalPassword_TZ.Text = "L4 " & Pub.Lang.GetString("Form_Door_CardAndPassword_Or_CardAndFingerprint_TimeZone")
        lbl_Password_TZ.Text = "L3 " & Pub.Lang.GetString("Form_Door_PasswordOrFingerprint_TimeZone")
        lbl_Card_TZ.Text = "L2 " & Pub.Lang.GetString("Form_Door_Card_TimeZone")
        lbl_CardOrPassword_TZ.Text = "L1 " & Pub.Lang.GetString("Form_Door_CardOrPasswordOrFingerprint_TimeZone")
        lbl_LockRelease_TZ.Text = Pub.Lang.GetString("Form_Door_LockRelease_TimeZone")
        lbl_LockRelease_TZ_FirstCard.Text = Pub.Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard")
        lbl_ExitButton_TZ.Text = Pub.Lang.GetString("Form_Door_ExitButton_TimeZone")
        lbl_AntiPassBack_Level.Text = Pub.Lang.GetString("Form_Door_AntiPassBack_Level")
        lbl_AntiPassBack_Level_In.Text = Pub.Lang.GetString("Form_Door_AntiPassBack_Level_In")
        lbl_AntiPassBack_Level_Out.Text = Pub.Lang.GetString("Form_Door_AntiPassBack_Level_Out")
        lbl_DoorCloseDelayTime.Text = Pub.Lang.GetString("Form_Door_DoorOpenDelayTime")
        lbl_DoorCloseDelayTime_Unit.Text = Pub.Lang.GetString("DateTime_Second")
        lbl_DoorCloseDelayTime_Unit_Out.Text = Pub.Lang.GetString("DateTime_Second")
        lbl_DoorOpenDelayTime.Text = Pub.Lang.GetString("Form_Door_DoorCloseDelayTime")
        lbl_DoorOpenDelayTime_Unit.Text = Pub.Lang.GetString("DateTime_Second")
        lbl_DoorOpenDelayTime_Unit_Out.Text = Pub.Lang.GetString("DateTime_Second")
        lbl_EntryLogRecordable.Text = Pub.Lang.GetString("Form_Door_EntryLogRecordable")
        lbl_DoorSensorMode.Text = Pub.Lang.GetString("Form_Door_DoorSensorMode")
        lbl_In.Text = Pub.Lang.GetString("Form_Door_DirectionIn")
        lbl_Out.Text = Pub.Lang.GetString("Form_Door_DirectionOut")
        lbl_DoorRelayEnergied.Text = Pub.Lang.GetString("Form_Door_EnableRelay")

        ' Reuses the seconds text already set above rather than looking it up again.
        lblSec2.Text = lbl_DoorCloseDelayTime_Unit.Text
        lbl_DoorRelayDelayTime.Text = Pub.Lang.GetString("Form_Door_StillOpenDelayTime")

        btn_Write.Text = Pub.Lang.GetString("Form_Button_OK")
        btn_Cancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
    End Sub

    ''' <summary>
    ''' Panel1 is visible only while the item at index 2 is selected. Every other index, including
    ''' -1 for no selection, hides it.
    ''' </summary>
    Private Sub cbo_DoorRelayEnergied_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_DoorRelayEnergied.SelectedIndexChanged
        If cbo_DoorRelayEnergied.SelectedIndex = 2 Then
            Panel1.Visible = True
        Else
            Panel1.Visible = False
        End If
    End Sub
End Class
