''' <summary>
''' Lets the user view and change one door's access settings on one terminal: the time zones for
''' each entry mode in both directions, anti-passback levels, lock and door timings, log recording,
''' sensor mode and remote grant. Load fills the combo boxes from the stored time-zone table and
''' keeps each zone's ID in Zonelst in combo order. Read then sends a get request and arms an
''' eight-second one-shot timer. The reply handler and CheckTimeOut race to swap CheckTimer to
''' Nothing, and the one that wins does the cleanup. DisplayAsync shows the reply on the UI thread,
''' and the write button sends the edited values back.
''' </summary>
Public Class frm_Door_EntrySettingD
    Dim _TerminalID, _DoorNo As Integer
    Dim Zonelst As New List(Of Integer)
    Dim CheckTimer As System.Threading.Timer
    Public Sub New(ByVal TerminalID As Integer, ByVal DoorNo As Integer)
        MyBase.New()
        Me.InitializeComponent()
        Me._TerminalID = TerminalID
        Me._DoorNo = DoorNo

        ' Formatting runs before SetLang, so the localized texts set next are applied after the
        ' shared form styling.
        Formator.FormatForm(Me)
        SetLang()
    End Sub

    Private Sub frm_Door_EntrySetting_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Closing with a read still pending unsubscribes and disposes the timer, so the
            ' callback does not run against a closed form.
            If CheckTimer IsNot Nothing Then CheckTimeOut(Nothing)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frm_Door_EntrySetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When the terminal reports model ID 16, the pnlOut controls stay visible but cannot be
        ' edited. The rest of loading runs the same for every model.
        Dim modelId As Integer = Terminal.GetModelID(Me._TerminalID)
        If modelId = 16 Then
            Me.pnlOut.Enabled = False
        Else

        End If
        ' The order matters: ini must fill the combo items and Zonelst before Read is sent,
        ' because DisplayAsync selects combo positions by searching Zonelst.
        ini()
        show()
        Read()
    End Sub
    Public Sub ini()
        Try
            ' DoEvents lets the form paint before the database load, which may block the UI thread
            ' for a while.
            System.Windows.Forms.Application.DoEvents()

            ' Loading with an empty filter reads the time-zone rows. The row order here fixes the
            ' item order of every time-zone combo and the order of Zonelst.
            Using dt As DataTable = DBStore.LoadTimeZone("")
                For Each dr As DataRow In dt.Rows
                    '时区在设备中的索引,ID
                    Dim DeviceTimeZoneIndex As String = "[" & dr("TimeZoneID") & "]:" & dr("Name")
                    '装载所有下拉框，除了按钮默认处理，时区下拉框	
                    For Each c As Control In Me.Controls
                        ' The check matches the exact runtime type name, so only plain ComboBox
                        ' controls that are direct children of the form are filled. Controls
                        ' nested in other containers are skipped.
                        If c.GetType().Name <> "ComboBox" Then
                            Continue For
                        End If
                        ' The combos named here get fixed lists of choices further down, so they
                        ' are left out of the time-zone fill. Every other ComboBox gets one
                        ' "[ID]:Name" item per time-zone row.
                        Select Case c.Name
                            Case "cbo_AccessLogRecord", "cbo_DoorSensorMode"
                            Case "cbo_MultipleBadgeTimeZoneIndex_Type", _
                            "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type", _
                            "cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type", _
                            "cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded", _
                            "cbo_RemoteGrantNeeded", _
                            "cbo_DualInterlockingChecking", _
                             "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out", _
                              "cbo_MultipleBadgeTimeZoneIndex_Type_Out", _
                            "cbo_DoorRelayEnergied", _
                              "cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type_Out", _
                            "cbo_DegradeMode"

                            Case Else
                                CType(c, ComboBox).Items.Add(DeviceTimeZoneIndex)
                        End Select

                    Next
                    ' This repeats the same fill for the outbound combos, which sit inside pnlOut
                    ' and so are not reached by the loop over Me.Controls.
                    For Each c As Control In Me.pnlOut.Controls
                        If c.GetType().Name <> "ComboBox" Then
                            Continue For
                        End If
                        ' These are the same exclusions as the first loop, so the two lists must
                        ' be kept in step when a combo is added.
                        Select Case c.Name
                            Case "cbo_AccessLogRecord", "cbo_DoorSensorMode"
                            Case "cbo_MultipleBadgeTimeZoneIndex_Type", _
                            "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type", _
                            "cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type", _
                            "cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded", _
                            "cbo_RemoteGrantNeeded", _
                            "cbo_DualInterlockingChecking", _
                             "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out", _
                              "cbo_MultipleBadgeTimeZoneIndex_Type_Out", _
                            "cbo_DoorRelayEnergied", _
                              "cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type_Out", _
                            "cbo_DegradeMode"

                            Case Else
                                CType(c, ComboBox).Items.Add(DeviceTimeZoneIndex)
                        End Select

                    Next

                    '更新时区列表，包含索引，ID
                    Zonelst.Add(dr("TimeZoneID"))
                Next
            End Using
            ''装载下拉框合法值
            Me.cbo_DoorSensorMode.Items.Add(Pub.Lang.GetString("Form_Door_DoorSensorMode_NA"))
            Me.cbo_DoorSensorMode.Items.Add(Pub.Lang.GetString("Form_Door_DoorSensorMode_Common"))

            Me.cbo_AccessLogRecord.Items.Add(Pub.Lang.GetString("Form_Door_EntryLogRecordable_Ignore"))
            Me.cbo_AccessLogRecord.Items.Add(Pub.Lang.GetString("Form_Door_EntryLogRecordable_Record"))
            Me.cbo_AccessLogRecord.Items.Add(Pub.Lang.GetString("Form_Door_EntryLogRecordable_TA"))

            ' The double/triple type combos share a two-item list. Position 0 is the "two" text
            ' and position 1 the "three" text, matching the DoubleTriple field values the device
            ' returns.
            cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Two"))
            cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Three"))

            cbo_MultipleBadgeTimeZoneIndex_Type_Out.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Two"))
            cbo_MultipleBadgeTimeZoneIndex_Type_Out.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Three"))

            cbo_MultipleBadgeTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Two"))
            cbo_MultipleBadgeTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Three"))
            cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Two"))
            cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Three"))
            cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Two"))
            cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Three"))
            cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type_Out.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Two"))
            cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type_Out.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Three"))
            cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Items.Add(Pub.Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard_NotNeeded"))
            cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Items.Add(Pub.Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard_Needed"))

            cbo_RemoteGrantNeeded.Items.Add(Pub.Lang.GetString("Form_Door_RemoteControlNeeded_Disabled"))
            cbo_RemoteGrantNeeded.Items.Add(Pub.Lang.GetString("Form_Door_RemoteControlNeeded_Enabled"))

            ' The degrade mode list is filled but both the combo and its label are hidden. It is
            ' not part of the parameters that btn_Write sends.
            With cbo_DegradeMode
                .Items.Add(Pub.Lang.GetString("Form_Door_DegradeMode_Deactivate"))
                .Items.Add(Pub.Lang.GetString("Form_Door_DegradeMode_Registered"))
                .Items.Add(Pub.Lang.GetString("Form_Door_DegradeMode_FC"))
                .Items.Add(Pub.Lang.GetString("Form_Door_DegradeMode_All"))
            End With
            cbo_DegradeMode.Visible = False
            lbl_DegradMode.Visible = False
        Catch ex As Exception
            ' Any failure during loading is shown as a message. The form stays open with whatever
            ' items were added before the error.
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub Read()
        Application.DoEvents()
        Dim channelId As String = String.Empty
        ' Without a channel ID nothing is sent and no timer is started. The write button is
        ' disabled because btn_Write would fail the same connection check.
        If Terminal.GetChannelID(channelId, Me._TerminalID) = False Then
            btn_Write.Enabled = False
            MyBox.Show(Pub.Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        ' CByte requires a door number from 0 to 255. A larger value throws OverflowException
        ' before anything is sent.
        Dim req As New TaldaLia.Request.GetDoorSettingForBFRequest(Me._TerminalID, CByte(Me._DoorNo))
        Dim dortavo_evt As New TaldaLia.Service.ExecuteArgz(channelId, req)
        ' A pending read is cancelled before a new one starts, through CheckTimeOut.
        If IsNothing(Me.CheckTimer) = False Then
            CheckTimeOut(Nothing)
        End If
        ' Removing the handler before adding it keeps exactly one subscription, even when Read
        ' runs again while a handler is still attached. Without this, one reply would be handled
        ' twice.
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
        AddHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
        ' The period is Timeout.Infinite, so the timer fires once, 8000 ms after creation. Passing
        ' Me as the state makes obj non-Nothing in CheckTimeOut, and only that case shows the
        ' timeout message.
        Me.CheckTimer = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf CheckTimeOut), Me, 8000, System.Threading.Timeout.Infinite)

        ' The request is queued only after the handler and timer are in place, so a fast reply
        ' cannot arrive before anything is listening.
        Host.SendingQueue.Send(dortavo_evt)
    End Sub

    ''' <summary>
    ''' This handler is subscribed to an event that other commands also raise, so it ignores every
    ''' command type other than the door-setting reply.
    ''' </summary>
    Public Sub HandleGetDataEntity(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        Try
            If Ea.CommandType <> TaldaLia.Define.CommandType.GetDoorSettingForBF Then
                Return
            End If
            ' Unsubscribing here makes later replies on the same event no longer reach this form.
            RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
            ' BeginInvoke needs a window handle and marshals the work to the UI thread without
            ' waiting. The ExecuteArgz travels as the sender argument, which DisplayAsync casts
            ' back.
            If Me.IsHandleCreated Then
                BeginInvoke(New EventHandler(AddressOf DisplayAsync), New Object() {Ea, EventArgs.Empty})
            End If
            ' Interlocked.Exchange takes the timer and leaves Nothing in one atomic step. If
            ' CheckTimeOut already took it, t is Nothing and there is nothing to dispose;
            ' otherwise a timer callback still finds Nothing and stays silent.
            Dim t As System.Threading.Timer = System.Threading.Interlocked.Exchange(Me.CheckTimer, Nothing)
            If IsNothing(t) = False Then
                t.Dispose()
            End If
        Catch ex As Exception
            MyBox.Show(ex.ToString, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread through BeginInvoke. Its sender is the ExecuteArgz from
    ''' HandleGetDataEntity, not a control.
    ''' </summary>
    Sub DisplayAsync(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim ea As TaldaLia.Service.ExecuteArgz = CType(sender, TaldaLia.Service.ExecuteArgz)
            Dim item As TaldaLia.Entity.GetDoorSettingForBFEntity = CType(ea.CallbackEntity, TaldaLia.Entity.GetDoorSettingForBFEntity)
            ' On a failed command only the device's error text is shown and the controls keep
            ' their current values.
            If ea.IsCompleted Then
                ' Each device value is a time-zone ID, and a combo item's position equals that
                ' ID's position in Zonelst. For example, if the rows gave IDs 3, 7 and 12 and the
                ' device reports 7, the match at Pos 1 selects item 1. An ID not found in Zonelst
                ' leaves its combo unselected.
                For Pos As Integer = 0 To Zonelst.Count - 1
                    '选择索引
                    If item.FirstSpecifiedCardINTimeZoneIndex = Zonelst(Pos) Then cbo_FirstSpecifiedCardINTimeZoneIndex.SelectedIndex = Pos
                    If item.MultipleBadgeAndPersonalPasswordTimeZoneIndex = Zonelst(Pos) Then cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.SelectedIndex = Pos
                    If item.MultipleBadgeTimeZoneIndex = Zonelst(Pos) Then cbo_MultipleBadgeTimeZoneIndex.SelectedIndex = Pos
                    If item.CardAndAdminPasswordTimeZoneIndex = Zonelst(Pos) Then cbo_CardAndAdminPasswordTimeZoneIndex.SelectedIndex = Pos
                    If item.AdminPasswordTimeZoneIndex = Zonelst(Pos) Then cbo_AdminPasswordTimeZoneIndex.SelectedIndex = Pos
                    If item.CardAndPersonalPasswordTimeZoneIndex = Zonelst(Pos) Then cbo_CardAndPersonalPasswordTimeZoneIndex.SelectedIndex = Pos
                    If item.CommonPasswordTimeZoneIndex = Zonelst(Pos) Then cbo_CommonPasswordTimeZoneIndex.SelectedIndex = Pos
                    If item.CardOnlyTimeZoneIndex = Zonelst(Pos) Then cbo_CardOnlyTimeZoneIndex.SelectedIndex = Pos
                    If item.CardOrCommonPasswordTimeZoneIndex = Zonelst(Pos) Then cbo_CardOrCommonPasswordTimeZoneIndex.SelectedIndex = Pos
                    If item.LockReleaseTimeZoneIndex = Zonelst(Pos) Then cbo_LockReleaseTimeZoneIndex.SelectedIndex = Pos
                    If item.ExitButtonTimeZoneIndex = Zonelst(Pos) Then cbo_ExitButtonTimeZoneIndex.SelectedIndex = Pos
                    If item.MultipleBadgeAndAdminPasswordTimeZoneIndex = Zonelst(Pos) Then cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex.SelectedIndex = Pos
                    ' This and the outbound type below are set straight from the device's
                    ' DoubleTriple field, so a value of 0 selects "two" and 1 selects "three".
                    ' Setting them on each pass gives the same result.
                    Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type.SelectedIndex = item.MultipleBadgeAndAdminPasswordTimeZoneIndex_DoubleTriple
                    If item.MultipleBadgeAndAdminPasswordTimeZoneIndex_Out = Zonelst(Pos) Then cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Out.SelectedIndex = Pos
                    cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type_Out.SelectedIndex = item.MultipleBadgeAndAdminPasswordTimeZoneIndex_DoubleTriple_Out
                    If item.MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out = Zonelst(Pos) Then cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex = Pos
                    If item.MultipleBadgeTimeZoneIndex_Out = Zonelst(Pos) Then cbo_MultipleBadgeTimeZoneIndex_Out.SelectedIndex = Pos
                    If item.CardAndAdminPasswordTimeZoneIndex_Out = Zonelst(Pos) Then cbo_CardAndAdminPasswordTimeZoneIndex_Out.SelectedIndex = Pos
                    If item.AdminPasswordTimeZoneIndex_Out = Zonelst(Pos) Then cbo_AdminPasswordTimeZoneIndex_Out.SelectedIndex = Pos
                    If item.CardAndPersonalPasswordTimeZoneIndex_Out = Zonelst(Pos) Then cbo_CardAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex = Pos
                    If item.CommonPasswordTimeZoneIndex_Out = Zonelst(Pos) Then cbo_CommonPasswordTimeZoneIndex_Out.SelectedIndex = Pos
                    If item.CardOnlyTimeZoneIndex_Out = Zonelst(Pos) Then cbo_CardOnlyTimeZoneIndex_Out.SelectedIndex = Pos
                    If item.CardOrCommonPasswordTimeZoneIndex_Out = Zonelst(Pos) Then cbo_CardOrCommonPasswordTimeZoneIndex_Out.SelectedIndex = Pos
                Next
                ' From here on, the device values are used directly as item positions or control
                ' values. This relies on the item order that ini built.
                Me.cbo_MultipleBadgeTimeZoneIndex_Type.SelectedIndex = item.MultipleBadgeTimeZoneIndex_DoubleTriple
                Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.SelectedIndex = item.MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple
                Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.SelectedIndex = item.LockReleaseTimeZoneIndex_AfterFirstCardNeeded
                ' NumericUpDown throws if the value is outside Minimum..Maximum: 0..255 here, and
                ' 1..65535 for the four times below.
                nup_AntiPassBackINLevel.Value = item.AntiPassBackINLevel
                nup_AntiPassBackOutLevel.Value = item.AntiPassBackOutLevel
                nup_LockReleaseTime.Value = item.LockReleaseTime
                nup_DoorOpenDelayTime.Value = item.DoorOpenDelayTime
                nup_LockReleaseTime_Out.Value = item.LockReleaseTime_Out
                nup_DoorOpenDelayTime_Out.Value = item.DoorOpenDelayTime_Out
                Me.cbo_AccessLogRecord.SelectedIndex = item.AccessLogRecord
                Me.cbo_DoorSensorMode.SelectedIndex = item.DoorSensorMode
                Me.cbo_RemoteGrantNeeded.SelectedIndex = item.RemoteGrantNeeded
                ' The text box gets the raw number. It is checked against 0..255 only when the
                ' user writes.
                txt_StillOpenDelayTime.Text = item.StillOpenDelayTime
                cbo_MultipleBadgeTimeZoneIndex_Type_Out.SelectedIndex = item.MultipleBadgeTimeZoneIndex_DoubleTriple_Out
                cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.SelectedIndex = item.MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple_Out
            Else
                MyBox.Show(ea.ErrorMessage, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ' Both the full exception text and the shorter message box are shown.
            MessageBox.Show(ex.ToString)
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Also called directly to cancel a pending read. If the reply has already taken the timer,
    ''' it does nothing more.
    ''' </summary>
    Public Sub CheckTimeOut(ByVal obj As Object)
        ' Unsubscribing comes first, so a reply arriving after a timeout or a cancel is not
        ' handled.
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
        ' This atomic swap pairs with the one in HandleGetDataEntity. Whichever caller gets the
        ' non-Nothing timer disposes it, so the timer is disposed at most once.
        Dim t As System.Threading.Timer = System.Threading.Interlocked.Exchange(CheckTimer, Nothing)
        If t Is Nothing Then Exit Sub
        t.Dispose()
        ' A timer firing passes the form as obj, while a direct cancel passes Nothing. So the
        ' message appears only for a real timeout.
        If obj Is Nothing Then Exit Sub
        MyBox.Show(Pub.Lang.GetString("Message_Request_TimeOut"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub btn_Write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Write.Click
        ' The text box must hold a number from 0 to 255 before anything else is checked. When it
        ' does not, the method returns and nothing is sent.
        If Not Pub.Verify.IsNumericInRangeInTextBoxAndNotEmpty(txt_StillOpenDelayTime, 0, 255) Then
            Return
        End If
        Try
            Dim channelId As String = String.Empty
            ' The connection is checked again at write time, because the terminal may have dropped
            ' since Read.
            If Terminal.GetChannelID(channelId, Me._TerminalID) = False Then
                MyBox.Show(Pub.Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            ' Each DoorPara carries a parameter type, then its values. For the time-zone
            ' parameters these are the inbound zone ID, the inbound type position, the outbound
            ' zone ID and the outbound type position, with zeros where a direction or type does
            ' not apply. SelectedIndex is turned back into an ID through Zonelst.
            Dim PL As New List(Of TaldaLia.Request.DoorSettingForBFRequest.DoorPara)
            ' If any time-zone combo has no selection, Zonelst(-1) throws. The Catch below then
            ' shows the message and nothing is sent.
            PL.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.FirstSpecifiedCardINTimeZoneIndex, Zonelst(cbo_FirstSpecifiedCardINTimeZoneIndex.SelectedIndex), 0, 0, 0))
            PL.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.MultipleBadgeAndAdminPasswordTimeZoneIndex, Zonelst(cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex.SelectedIndex), cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type.SelectedIndex, Zonelst(cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Out.SelectedIndex), cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type_Out.SelectedIndex))
            PL.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.MultipleBadgeAndPersonalPasswordTimeZoneIndex, Zonelst(cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.SelectedIndex), cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.SelectedIndex, Zonelst(cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex), cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.SelectedIndex))
            PL.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.MultipleBadgeTimeZoneIndex, Zonelst(cbo_MultipleBadgeTimeZoneIndex.SelectedIndex), cbo_MultipleBadgeTimeZoneIndex_Type.SelectedIndex, Zonelst(cbo_MultipleBadgeTimeZoneIndex_Out.SelectedIndex), cbo_MultipleBadgeTimeZoneIndex_Type_Out.SelectedIndex))
            PL.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.CardAndAdminPasswordTimeZoneIndex, Zonelst(cbo_CardAndAdminPasswordTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_CardAndAdminPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            PL.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.AdminPasswordTimeZoneIndex, Zonelst(cbo_AdminPasswordTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_AdminPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            PL.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.CardAndPersonalPasswordTimeZoneIndex, Zonelst(cbo_CardAndPersonalPasswordTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_CardAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            PL.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.CommonPasswordTimeZoneIndex, Zonelst(cbo_CommonPasswordTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_CommonPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            PL.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.CardOnlyTimeZoneIndex, Zonelst(cbo_CardOnlyTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_CardOnlyTimeZoneIndex_Out.SelectedIndex), 0))
            PL.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.CardOrCommonPasswordTimeZoneIndex, Zonelst(cbo_CardOrCommonPasswordTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_CardOrCommonPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            PL.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.LockReleaseTimeZoneIndex, Zonelst(cbo_LockReleaseTimeZoneIndex.SelectedIndex), cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.SelectedIndex))
            PL.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.ExitButtonTimeZoneIndex, Zonelst(cbo_ExitButtonTimeZoneIndex.SelectedIndex), 0))
            ' The NumericUpDown values are Decimal and are converted to Int32. The in and out
            ' anti-passback levels travel together in one parameter.
            PL.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.AntiPassBackLevel, Convert.ToInt32(nup_AntiPassBackINLevel.Value), Convert.ToInt32(nup_AntiPassBackOutLevel.Value)))
            PL.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.RemoteGrantNeeded, cbo_RemoteGrantNeeded.SelectedIndex, 0))
            PL.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.LockReleaseTime, Convert.ToInt32(nup_LockReleaseTime.Value), 0))
            PL.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.DoorOpenDelayTime, Convert.ToInt32(nup_DoorOpenDelayTime.Value), 0))
            PL.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.AccessLogRecord, cbo_AccessLogRecord.SelectedIndex, 0))
            PL.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.DoorSensorMode, cbo_DoorSensorMode.SelectedIndex, 0))
            ' CInt is safe to call here because the validation at the top already confirmed a
            ' number from 0 to 255.
            PL.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.StillOpenDelayTime, CInt(txt_StillOpenDelayTime.Text), 0))
            PL.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.LockReleaseTime_Out, Convert.ToInt32(nup_LockReleaseTime_Out.Value), 0))
            PL.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.DoorOpenDelayTime_Out, Convert.ToInt32(nup_DoorOpenDelayTime_Out.Value), 0))

            ' The door number is narrowed with CByte, the same as in Read.
            Dim req As New TaldaLia.Request.DoorSettingForBFRequest(Me._TerminalID, CByte(Me._DoorNo), PL)
            Dim dortavo_evt As New TaldaLia.Service.ExecuteArgz(channelId, req)
            Dim lst As New List(Of TaldaLia.Service.ExecuteArgz)
            lst.Add(dortavo_evt)
            ' The executor form runs the single-request list and is shown modally. This form
            ' closes only after that dialog returns, whatever its outcome.
            Dim frm As Form = Executor.CreateForm(lst, Nothing, "")
            frm.ShowDialog()
            Me.Close()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub SetLang()
        Me.Text = Pub.Lang.GetString("Form_Door_DoorConfigure")
        ' The L1 to L10 prefixes number the time-zone labels in reverse order of their position in
        ' the code, from card-or-password (L1) up to first card in (L10).
        Me.lbl_FirstCardIn_TZ.Text = "L10 " & Pub.Lang.GetString("Form_Door_FirstCardIn_TimeZone")
        Me.lbl_MultiCardAndAdminPassword_TZ.Text = "L9 " & Pub.Lang.GetString("Form_Door_MultiCardAndAdminPassword_TimeZone")
        Me.lbl_MultiCardAndPersonalPassword_TZ.Text = "L8 " & Pub.Lang.GetString("Form_Door_MultiCardAndPersonalPassword_TimeZone")
        Me.lbl_MultiCard_TZ.Text = "L7 " & Pub.Lang.GetString("Form_Door_MultiCard_TimeZone")
        Me.lbl_CardAndAdminPassword_TZ.Text = "L6 " & Pub.Lang.GetString("Form_Door_CardAndAdminPassword_TimeZone")
        Me.lbl_AdminPassword_TZ.Text = "L5 " & Pub.Lang.GetString("Form_Door_AdminPassword_TimeZone")
        Me.lbl_CardAndPersonalPassword_TZ.Text = "L4 " & Pub.Lang.GetString("Form_Door_CardAndPersonalPassword_TimeZone")
        Me.lbl_Password_TZ.Text = "L3 " & Pub.Lang.GetString("Form_Door_Password_TimeZone")
        Me.lbl_Card_TZ.Text = "L2 " & Pub.Lang.GetString("Form_Door_Card_TimeZone")
        Me.lbl_CardOrPassword_TZ.Text = "L1 " & Pub.Lang.GetString("Form_Door_CardOrPassword_TimeZone")

        ' The remaining labels get their plain localized text with no prefix. The unit labels for
        ' each delay, in both directions, all use the seconds string.
        Me.lbl_LockRelease_TZ.Text = Pub.Lang.GetString("Form_Door_LockRelease_TimeZone")
        Me.lbl_LockRelease_TZ_FirstCard.Text = Pub.Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard")
        Me.lbl_ExitButton_TZ.Text = Pub.Lang.GetString("Form_Door_ExitButton_TimeZone")

        Me.lbl_AntiPassBack_Level.Text = Pub.Lang.GetString("Form_Door_AntiPassBack_Level")
        Me.lbl_AntiPassBack_Level_In.Text = Pub.Lang.GetString("Form_Door_AntiPassBack_Level_In")
        Me.lbl_AntiPassBack_Level_Out.Text = Pub.Lang.GetString("Form_Door_AntiPassBack_Level_Out")
        Me.lbl_DoorCloseDelayTime.Text = Pub.Lang.GetString("Form_Door_DoorOpenDelayTime")
        Me.lbl_DoorCloseDelayTime_Unit.Text = Pub.Lang.GetString("DateTime_Second")
        Me.lbl_DoorCloseDelayTime_Unit_Out.Text = Pub.Lang.GetString("DateTime_Second")
        Me.lbl_DoorOpenDelayTime.Text = Pub.Lang.GetString("Form_Door_DoorCloseDelayTime")
        Me.lbl_DoorOpenDelayTime_Unit.Text = Pub.Lang.GetString("DateTime_Second")
        Me.lbl_DoorOpenDelayTime_Unit_Out.Text = Pub.Lang.GetString("DateTime_Second")
        Me.lbl_EntryLogRecordable.Text = Pub.Lang.GetString("Form_Door_EntryLogRecordable")
        Me.lbl_DoorSensorMode.Text = Pub.Lang.GetString("Form_Door_DoorSensorMode")
        Me.lbl_In.Text = Pub.Lang.GetString("Form_Door_DirectionIn")
        Me.lbl_Out.Text = Pub.Lang.GetString("Form_Door_DirectionOut")
        Me.lbl_RemoteGrantNeeded.Text = Pub.Lang.GetString("Form_Door_RemoteControlNeeded")
        Me.lbl_StillOpenDelayTime.Text = Pub.Lang.GetString("Form_Door_StillOpenDelayTime")
        Me.lbl_DegradMode.Text = Pub.Lang.GetString("Form_Door_DegradeMode")
        ' The write button is labelled OK, matching btn_Write_Click, which sends the settings and
        ' then closes the form.
        Me.btn_Write.Text = Pub.Lang.GetString("Form_Button_OK")
        Me.btn_Cancel.Text = Pub.Lang.GetString("Form_Button_Cancel")

    End Sub

End Class
