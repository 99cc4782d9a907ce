' Loads one door's access settings from a terminal into this dialog, lets the user edit them, and
' sends the edited values back. On Load, ini fills the combo boxes from the time-zone table and
' the fixed option lists, then Read sends the request, subscribes HandleGetDataEntity to the
' shared data-arrival event and starts an 8-second one-shot timer. The reply handler and
' CheckTimeOut race for CheckTimer through Interlocked.Exchange, and only the caller that takes it
' disposes it. A reply is passed to DisplayAsync on the UI thread, where time-zone IDs become
' combo indexes through Zonelst. btn_Write_Click does the reverse mapping and runs the request
' through an Executor dialog.
Imports TaldaLia
Imports Pub

Public Class frm_Door_EntrySettingAC
    ''' <summary>
    ''' Terminal and door numbers are set once in the constructor; Read and btn_Write_Click both
    ''' address the device with them.
    ''' </summary>
    Private _TerminalID As Integer = 0
    Private _DoorNo As Integer = 0
    ''' <summary>
    ''' Holds the time-zone IDs in the same order as the items ini adds to each time-zone combo box,
    ''' so SelectedIndex i stands for Zonelst(i). DisplayAsync and btn_Write_Click both depend on
    ''' that alignment.
    ''' </summary>
    Private Zonelst As New List(Of Integer)
    Sub New(ByVal TerminalID As Integer, ByVal DoorNo As Integer)
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        _TerminalID = TerminalID
        _DoorNo = DoorNo
        ' SetLang runs in the constructor, so the labels are already translated before Load fills
        ' the lists and requests data.
        Formator.FormatForm(Me)

        SetLang()
    End Sub
    ''' <summary>
    ''' A reply that is still pending is torn down here, so the data handler cannot fire against a
    ''' closed form. Errors on close are ignored.
    ''' </summary>
    Private Sub frm_Door_EntrySetting_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' CheckTimeOut runs only while a timer still exists. Passing Nothing makes it unsubscribe
        ' and dispose the timer without showing the timeout message.
        Try
            If CheckTimer IsNot Nothing Then
                CheckTimeOut(Nothing)
            End If
        Catch ex As Exception

        End Try
    End Sub

#Region "初始化"

    Private Sub frm_Door_EntrySetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The order matters: ini must fill Zonelst and the combo lists before Read, because the
        ' reply is mapped onto those items. The form is shown before the request goes out.
        ini()
        Me.Show()
        Read()

    End Sub

    Sub ini()
        Try
            ' Pending window messages are processed before the database load blocks the UI thread.
            Application.DoEvents()
            Using dtTimeZone As DataTable = DBStore.LoadTimeZone("")
                For Each dr As DataRow In dtTimeZone.Rows
                    ' The item text combines ID and name. For example, ID 3 with name "Office"
                    ' becomes "[3]:Office".
                    Dim timezoneNew As String = "[" & dr("TimeZoneID") & "]:" & dr("Name")
                    For Each objCtl As Control In Me.Controls
                        ' Only direct children of the form are visited, and the type name must
                        ' match exactly. A combo box inside a container control gets no time-zone
                        ' items here.
                        If objCtl.GetType().Name <> "ComboBox" Then Continue For
                        Select Case objCtl.Name
                            ' These combo boxes hold fixed option lists that are filled below, so
                            ' they are skipped. Every other combo box gets one item per time-zone
                            ' row.
                            Case _
                                "cbo_AccessLogRecord", _
                                "cbo_DoorSensorMode", _
                                "cbo_MultipleBadgeTimeZoneIndex_Type", _
                                "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type", _
                                "cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type", _
                                "cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded", _
                                "cbo_RemoteGrantNeeded", _
                                "cbo_DualInterlockingChecking", _
                                "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out", _
                                "cbo_MultipleBadgeTimeZoneIndex_Type_Out", _
                                "cbo_DoorRelayEnergied", _
                                "cbo_DegradeMode"
                                Continue For
                            Case Else
                                CType(objCtl, ComboBox).Items.Add(timezoneNew)
                        End Select
                    Next
                    ' Added once per row, outside the control loop, so Zonelst.Count equals the
                    ' number of time-zone items in each time-zone combo box.
                    Zonelst.Add(dr("TimeZoneID"))
                Next
            End Using
            ' In the fixed lists, an item's position is its value. DisplayAsync assigns entity
            ' fields straight to SelectedIndex, and btn_Write_Click sends SelectedIndex back. For
            ' example, DoorSensorMode 2 selects the third entry.
            cbo_DoorSensorMode.Items.Add(Lang.GetString("Form_Door_DoorSensorMode_NA"))
            cbo_DoorSensorMode.Items.Add(Lang.GetString("Form_Door_DoorSensorMode_Common"))
            cbo_DoorSensorMode.Items.Add(Lang.GetString("Form_Door_DoorSensorMode_Route"))
            cbo_AccessLogRecord.Items.Add(Lang.GetString("Form_Door_EntryLogRecordable_Ignore"))
            cbo_AccessLogRecord.Items.Add(Lang.GetString("Form_Door_EntryLogRecordable_Record"))
            cbo_AccessLogRecord.Items.Add(Lang.GetString("Form_Door_EntryLogRecordable_TA"))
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
            ' Three positions, 0 to 2. Position 2 makes cbo_DoorRelayEnergied_SelectedIndexChanged
            ' show Panel1.
            cbo_DoorRelayEnergied.Items.Add("None")
            cbo_DoorRelayEnergied.Items.Add("1 Relay")
            cbo_DoorRelayEnergied.Items.Add("2 Relay")
            With cbo_DegradeMode
                .Items.Add(Lang.GetString("Form_Door_DegradeMode_Deactivate"))
                .Items.Add(Lang.GetString("Form_Door_DegradeMode_Registered"))
                .Items.Add(Lang.GetString("Form_Door_DegradeMode_FC"))
                .Items.Add(Lang.GetString("Form_Door_DegradeMode_All"))
            End With

        Catch ex As Exception
            ' If the load fails part-way, the combo boxes and Zonelst may be only partly filled.
            MyBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#End Region

#Region "刷新门设定"

    Sub Read()
        Application.DoEvents()
        Dim channelid As String = String.Empty
        ' GetChannelID fills channelid through its ByRef argument. When it returns False, no
        ' request is sent and writing is disabled, since no channel exists.
        If Terminal.GetChannelID(channelid, _TerminalID) = False Then
            btn_Write.Enabled = False
            MyBox.Show(Lang.GetString("Message_Terminal_NotConnected"), Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim requestEntity As New TaldaLia.Request.GetDoorSettingForBFRequest(_TerminalID, _DoorNo)
            Dim Ea As New TaldaLia.Service.ExecuteArgz(channelid, requestEntity)
            ' An earlier timer is closed through CheckTimeOut.
            If IsNothing(CheckTimer) = False Then CheckTimeOut(Nothing)
            ' Removing before adding keeps a single subscription when Read runs again, so one
            ' reply triggers the handler once.
            RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
            AddHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
            ' A due time of 8000 ms with a period of -1 fires once. The state is Me, not Nothing,
            ' so a real timeout shows the message in CheckTimeOut. The timer exists before Send,
            ' so a fast reply can still take and dispose it.
            CheckTimer = New System.Threading.Timer(AddressOf CheckTimeOut, Me, 8000, -1)
            Host.SendingQueue.Send(Ea)
        End If
    End Sub

    Public Sub HandleGetDataEntity(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        Try
            ' The event is shared by every listener. Replies to other commands are ignored here,
            ' and the handler stays subscribed for its own reply.
            If Ea.CommandType <> Define.CommandType.GetDoorSettingForBF Then Exit Sub
            ' The handler unsubscribes before displaying, so only the first matching reply is
            ' handled.
            RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
            If Me.IsHandleCreated Then
                ' BeginInvoke runs DisplayAsync on the form's UI thread and needs a window handle.
                ' The ExecuteArgz travels as the sender argument, which is why DisplayAsync casts
                ' sender.
                Me.BeginInvoke(New EventHandler(AddressOf DisplayAsync), New Object() {Ea, EventArgs.Empty})
            End If
            ' Exchange takes the timer and clears the field in one atomic step. If CheckTimeOut
            ' already took it, t is Nothing and nothing is disposed twice.
            Dim t As System.Threading.Timer = System.Threading.Interlocked.Exchange(CheckTimer, Nothing)
            If IsNothing(t) = False Then
                t.Dispose()
            End If
        Catch ex As Exception
            MyBox.Show(ex.ToString, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub DisplayAsync(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The sender here is the ExecuteArgz that HandleGetDataEntity placed in the
            ' BeginInvoke argument array.
            Dim dispayEa As TaldaLia.Service.ExecuteArgz = sender
            Dim displayEntity As TaldaLia.Entity.GetDoorSettingForBFEntity = dispayEa.CallbackEntity
            If dispayEa.IsCompleted Then
                ' Each time-zone field is compared with every Zonelst entry, and a match at
                ' position i selects index i. For example, with Zonelst = {1, 4, 7} and
                ' CardOnlyTimeZoneIndex = 4, index 1 is selected. A field whose ID is absent from
                ' Zonelst leaves its combo unchanged, -1 when the form is new.
                For i As Integer = 0 To Zonelst.Count - 1

                    If displayEntity.FirstSpecifiedCardINTimeZoneIndex = Zonelst(i) Then
                        cbo_FirstSpecifiedCardINTimeZoneIndex.SelectedIndex = i
                    End If
                    If displayEntity.MultipleBadgeAndPersonalPasswordTimeZoneIndex = Zonelst(i) Then
                        cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If displayEntity.MultipleBadgeTimeZoneIndex = Zonelst(i) Then
                        cbo_MultipleBadgeTimeZoneIndex.SelectedIndex = i
                    End If
                    If displayEntity.CardAndAdminPasswordTimeZoneIndex = Zonelst(i) Then
                        cbo_CardAndAdminPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If displayEntity.AdminPasswordTimeZoneIndex = Zonelst(i) Then
                        cbo_AdminPasswordTimeZoneIndex.SelectedIndex = i
                    End If

                    If displayEntity.CardAndPersonalPasswordTimeZoneIndex = Zonelst(i) Then
                        cbo_CardAndPersonalPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If displayEntity.CommonPasswordTimeZoneIndex = Zonelst(i) Then
                        cbo_CommonPasswordTimeZoneIndex.SelectedIndex = i
                    End If

                    If displayEntity.CardOnlyTimeZoneIndex = Zonelst(i) Then
                        cbo_CardOnlyTimeZoneIndex.SelectedIndex = i
                    End If
                    If displayEntity.CardOrCommonPasswordTimeZoneIndex = Zonelst(i) Then
                        cbo_CardOrCommonPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If displayEntity.LockReleaseTimeZoneIndex = Zonelst(i) Then
                        cbo_LockReleaseTimeZoneIndex.SelectedIndex = i
                    End If
                    If displayEntity.ExitButtonTimeZoneIndex = Zonelst(i) Then
                        cbo_ExitButtonTimeZoneIndex.SelectedIndex = i
                    End If
                    If displayEntity.FirstSpecifiedCardINTimeZoneIndex_Out = Zonelst(i) Then
                        cbo_FirstSpecifiedCardINTimeZoneIndex_Out.SelectedIndex = i
                    End If

                    If displayEntity.MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out = Zonelst(i) Then
                        cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex = i
                    End If
                    If displayEntity.MultipleBadgeTimeZoneIndex_Out = Zonelst(i) Then
                        cbo_MultipleBadgeTimeZoneIndex_Out.SelectedIndex = i
                    End If

                    If displayEntity.CardAndAdminPasswordTimeZoneIndex_Out = Zonelst(i) Then
                        cbo_CardAndAdminPasswordTimeZoneIndex_Out.SelectedIndex = i
                    End If
                    If displayEntity.AdminPasswordTimeZoneIndex_Out = Zonelst(i) Then
                        cbo_AdminPasswordTimeZoneIndex_Out.SelectedIndex = i
                    End If

                    If displayEntity.CardAndPersonalPasswordTimeZoneIndex_Out = Zonelst(i) Then
                        cbo_CardAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex = i
                    End If
                    If displayEntity.CommonPasswordTimeZoneIndex_Out = Zonelst(i) Then
                        cbo_CommonPasswordTimeZoneIndex_Out.SelectedIndex = i
                    End If

                    If displayEntity.CardOnlyTimeZoneIndex_Out = Zonelst(i) Then
                        cbo_CardOnlyTimeZoneIndex_Out.SelectedIndex = i
                    End If
                    If displayEntity.CardOrCommonPasswordTimeZoneIndex_Out = Zonelst(i) Then
                        cbo_CardOrCommonPasswordTimeZoneIndex_Out.SelectedIndex = i
                    End If

                Next

                ' These values are used directly as list positions; for example, a DoubleTriple
                ' value of 0 selects the first item. A position outside a list, or a NumericUpDown
                ' value outside its Minimum or Maximum, throws ArgumentOutOfRangeException. The
                ' Catch then reports it, and the remaining fields stay unset.
                cbo_MultipleBadgeTimeZoneIndex_Type.SelectedIndex = displayEntity.MultipleBadgeTimeZoneIndex_DoubleTriple
                cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.SelectedIndex = displayEntity.MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple
                cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.SelectedIndex = displayEntity.LockReleaseTimeZoneIndex_AfterFirstCardNeeded
                nup_AntiPassBackINLevel.Value = displayEntity.AntiPassBackINLevel
                nup_AntiPassBackOutLevel.Value = displayEntity.AntiPassBackOutLevel
                nup_LockReleaseTime.Value = displayEntity.LockReleaseTime
                nup_DoorOpenDelayTime.Value = displayEntity.DoorOpenDelayTime

                cbo_AccessLogRecord.SelectedIndex = displayEntity.AccessLogRecord
                cbo_DoorSensorMode.SelectedIndex = displayEntity.DoorSensorMode
                ' Setting this index raises SelectedIndexChanged, which shows or hides Panel1 to
                ' match the loaded value.
                cbo_DoorRelayEnergied.SelectedIndex = displayEntity.DoorRelayEnergized

                cbo_MultipleBadgeTimeZoneIndex_Type_Out.SelectedIndex = displayEntity.MultipleBadgeTimeZoneIndex_DoubleTriple_Out
                cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.SelectedIndex = displayEntity.MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple_Out
                ' The device's StillOpenDelayTime is shown in nup_DoorRelayDelayTime, and
                ' btn_Write_Click sends it back from the same control.
                nup_DoorRelayDelayTime.Value = displayEntity.StillOpenDelayTime

                cbo_DegradeMode.SelectedIndex = displayEntity.DegradeMode
            Else
                ' When the request did not complete, the error text carried by ExecuteArgz is
                ' shown, and the controls keep their current values.
                MyBox.Show(dispayEa.ErrorMessage, "", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MyBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Shared between the UI thread and the timer's thread-pool callback. It changes hands only
    ''' through Interlocked.Exchange, so exactly one of HandleGetDataEntity and CheckTimeOut
    ''' disposes a given timer.
    ''' </summary>
    Dim CheckTimer As System.Threading.Timer
    ''' <summary>
    ''' Runs on a thread-pool thread when the timer fires. If the reply has already taken the
    ''' timer, it does nothing.
    ''' </summary>
    Public Sub CheckTimeOut(ByVal obj As Object)
        ' Unsubscribing first means a reply that arrives after the timeout is no longer handled.
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
        Dim t As System.Threading.Timer = System.Threading.Interlocked.Exchange(CheckTimer, Nothing)
        If t Is Nothing Then Exit Sub
        t.Dispose()
        ' Nothing comes from Read or FormClosing, which cancel quietly. The timer itself passes
        ' Me, so only a real expiry shows the message.
        If obj Is Nothing Then Exit Sub
        MyBox.Show(Lang.GetString("Message_Request_TimeOut"), Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

#End Region

    Private Sub btn_Write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Write.Click
        Try
            Dim channelid As String = String.Empty
            If Terminal.GetChannelID(channelid, _TerminalID) = False Then
                MyBox.Show(Lang.GetString("Message_Terminal_NotConnected"), Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Exit Try leaves without sending and without closing the form, so the user can
                ' retry.
                Exit Try
            End If
            ' Each time-zone pair sends its In and Out zone IDs, taken from Zonelst at the combo's
            ' SelectedIndex; for example, index 2 sends Zonelst(2). A combo with no selection (-1)
            ' makes Zonelst throw ArgumentOutOfRangeException, which the Catch reports, and
            ' nothing is sent.
            Dim paramList As New List(Of TaldaLia.Request.DoorSettingForBFRequest.DoorPara)
            paramList.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.CardAndAdminPasswordTimeZoneIndex, Zonelst(cbo_CardAndAdminPasswordTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_CardAndAdminPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            paramList.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.AdminPasswordTimeZoneIndex, Zonelst(cbo_AdminPasswordTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_AdminPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            paramList.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.CardAndPersonalPasswordTimeZoneIndex, Zonelst(cbo_CardAndPersonalPasswordTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_CardAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            paramList.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.CommonPasswordTimeZoneIndex, Zonelst(cbo_CommonPasswordTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_CommonPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            paramList.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.CardOnlyTimeZoneIndex, Zonelst(cbo_CardOnlyTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_CardOnlyTimeZoneIndex_Out.SelectedIndex), 0))
            paramList.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.CardOrCommonPasswordTimeZoneIndex, Zonelst(cbo_CardOrCommonPasswordTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_CardOrCommonPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            ' Lock release sends the first-card option's list position (0 or 1) as its second
            ' value, mirroring how DisplayAsync reads
            ' LockReleaseTimeZoneIndex_AfterFirstCardNeeded.
            paramList.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.LockReleaseTimeZoneIndex, Zonelst(cbo_LockReleaseTimeZoneIndex.SelectedIndex), cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.SelectedIndex))
            paramList.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.ExitButtonTimeZoneIndex, Zonelst(cbo_ExitButtonTimeZoneIndex.SelectedIndex), 0))
            ' Convert.ToInt32 on a Decimal rounds to the nearest integer, with ties going to the
            ' even value.
            paramList.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.LockReleaseTime, Convert.ToInt32(nup_LockReleaseTime.Value), 0))
            paramList.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.DoorOpenDelayTime, Convert.ToInt32(nup_DoorOpenDelayTime.Value), 0))

            ' The fixed-list position is sent as the value, the reverse of DisplayAsync, so the
            ' item order in ini must match the device's codes.
            paramList.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.AccessLogRecord, cbo_AccessLogRecord.SelectedIndex, 0))
            paramList.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.DoorSensorMode, cbo_DoorSensorMode.SelectedIndex, 0))

            paramList.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.StillOpenDelayTime, Convert.ToInt32(nup_DoorRelayDelayTime.Value), 0))
            paramList.Add(New TaldaLia.Request.DoorSettingForBFRequest.DoorPara(TaldaLia.Request.DoorSettingForBFRequest.ParameterType.DegradeMode, cbo_DegradeMode.SelectedIndex, 0))

            ' Like Read, the request is built from the terminal and door numbers stored at
            ' construction.
            Dim requestEntity As New TaldaLia.Request.DoorSettingForBFRequest(_TerminalID, _DoorNo, paramList)
            Dim Ea As New TaldaLia.Service.ExecuteArgz(channelid, requestEntity)
            Dim EaLst As New List(Of TaldaLia.Service.ExecuteArgz)
            EaLst.Add(Ea)
            ' The Executor dialog runs the single request modally and is disposed afterwards. This
            ' form then closes whatever the dialog reports.
            Using f As Form = Executor.CreateForm(EaLst, Nothing, "")
                f.ShowDialog()
            End Using
            Me.Close()
        Catch ex As Exception
            MyBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "设置语言"

    ''' <summary>
    ''' Time-zone labels get the prefixes L1 to L9 ahead of the translated text, and the remaining
    ''' labels use plain translated text.
    ''' </summary>
    Sub SetLang()
        Text = Lang.GetString("Form_Door_DoorConfigure") 'Manage Door
        lbl_FirstCardIn_TZ.Text = "L9 " & Lang.GetString("Form_Door_FirstFingerprintIn_TimeZone")         'First Card Open
        lbl_MultiCardAndPersonalPassword_TZ.Text = "L8 " & Lang.GetString("Form_Door_MultiFingerprint_TimeZone") 'Multiple Cards + Password
        lbl_MultiCard_TZ.Text = "L7 " & Lang.GetString("Form_Door_MultiCard_TimeZone")         'Multiple Cards
        lbl_CardAndAdminPassword_TZ.Text = "L6 " & Lang.GetString("Form_Door_CardAndAdminPasswordAndFingerprint_TimeZone") '"卡片及管理者密码时区"
        lbl_AdminPassword_TZ.Text = "L5 " & Lang.GetString("Form_Door_FingerprintAndPersonalPassword_TimeZone") '"管理者密码时区"
        lbl_CardAndPersonalPassword_TZ.Text = "L4 " & Lang.GetString("Form_Door_CardAndPassword_Or_CardAndFingerprint_TimeZone")  'Card + Password
        lbl_Password_TZ.Text = "L3 " & Lang.GetString("Form_Door_PasswordOrFingerprint_TimeZone")
        lbl_Card_TZ.Text = "L2 " & Lang.GetString("Form_Door_Card_TimeZone")             'Access Card
        lbl_CardOrPassword_TZ.Text = "L1 " & Lang.GetString("Form_Door_CardOrPasswordOrFingerprint_TimeZone")
        lbl_LockRelease_TZ.Text = Lang.GetString("Form_Door_LockRelease_TimeZone") 'No Lock release TimeZone  '"无上锁时区"
        lbl_LockRelease_TZ_FirstCard.Text = Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard")
        lbl_ExitButton_TZ.Text = Lang.GetString("Form_Door_ExitButton_TimeZone")  '"出门按钮时区"
        lbl_AntiPassBack_Level.Text = Lang.GetString("Form_Door_AntiPassBack_Level")  '"反潜回等级"
        lbl_AntiPassBack_Level_In.Text = Lang.GetString("Form_Door_AntiPassBack_Level_In") 'In
        lbl_AntiPassBack_Level_Out.Text = Lang.GetString("Form_Door_AntiPassBack_Level_Out") 'Out
        lbl_DoorCloseDelayTime.Text = Lang.GetString("Form_Door_DoorOpenDelayTime") '"门允许开启时间"
        lbl_DoorCloseDelayTime_Unit.Text = Lang.GetString("DateTime_Second") '"秒"
        lbl_DoorCloseDelayTime_Unit_Out.Text = Lang.GetString("DateTime_Second") '"秒"
        lbl_DoorOpenDelayTime.Text = Lang.GetString("Form_Door_DoorCloseDelayTime") '"门允许延迟关闭时间"
        lbl_DoorOpenDelayTime_Unit.Text = Lang.GetString("DateTime_Second") '"秒"
        lbl_DoorOpenDelayTime_Unit_Out.Text = Lang.GetString("DateTime_Second") '"秒"
        lbl_EntryLogRecordable.Text = Lang.GetString("Form_Door_EntryLogRecordable") '"进出纪录生成状态"
        lbl_DoorSensorMode.Text = Lang.GetString("Form_Door_DoorSensorMode") '"门感应模式"
        lbl_In.Text = Lang.GetString("Form_Door_DirectionIn")
        lbl_Out.Text = Lang.GetString("Form_Door_DirectionOut")
        lbl_DoorRelayEnergied.Text = Lang.GetString("Form_Door_EnableRelay")
        lbl_DegradeMode.Text = Lang.GetString("Form_Door_DegradeMode")

        ' Copies the text of lbl_DoorCloseDelayTime, so this line must stay after that label is
        ' set above.
        lblSec2.Text = lbl_DoorCloseDelayTime.Text
        lbl_DoorRelayDelayTime.Text = Lang.GetString("Form_Door_StillOpenDelayTime") '"继电器延迟恢复时间"
        btn_Write.Text = Lang.GetString("Form_Button_OK") '"OK"
        btn_Cancel.Text = Lang.GetString("Form_Button_Cancel") '"Cancel"
    End Sub

#End Region

    Private Sub cbo_DoorRelayEnergied_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_DoorRelayEnergied.SelectedIndexChanged
        ' Position 2 is "2 Relay" in the list ini builds, and it is the only choice that shows
        ' Panel1.
        If cbo_DoorRelayEnergied.SelectedIndex = 2 Then
            Panel1.Visible = True
        Else
            Panel1.Visible = False
        End If
    End Sub
End Class
