' Reads one door's access settings from a terminal, shows them for editing, and writes them back
' as a single request. Load runs ini, which fills the combo boxes from the database time-zone
' table and records each zone's ID in Zonelst, and then Read, which sends the read request and
' starts an 8-second timer. The reply comes through a shared service event to HandleGetDataEntity,
' which marshals it to DisplayAsync on the UI thread. The reply handler, the timeout callback and
' FormClosing all take CheckTimer with Interlocked.Exchange, so only one of them disposes it.
' Write maps combo positions back to zone IDs through Zonelst.
Imports TaldaLia.Request

Public Class frm_Door_EntrySettingBiosenseCOMBO
    Private _TerminalID As Integer = 0
    Private _DoorNo As Integer = 0
    ''' <summary>
    ''' Zone IDs in the order the time-zone combo items were added, so position i is the ID shown at
    ''' item i of every time-zone combo. Example: rows with IDs 0, 2 and 5 give [0, 2, 5], and combo
    ''' index 2 stands for zone 5.
    ''' </summary>
    Private Zonelst As New List(Of Integer)
    ''' <summary>
    ''' Nothing when no read is pending. Read sets it. The reply handler, the timeout callback or
    ''' FormClosing clears it, whichever exchanges it first.
    ''' </summary>
    Private CheckTimer As System.Threading.Timer

    Public Sub New(ByVal TerminalID As Integer, ByVal DoorNo As Integer)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        _TerminalID = TerminalID
        _DoorNo = DoorNo
        Formator.FormatForm(Me)
        SetLang()
    End Sub

    ''' <summary>
    ''' The service event is shared and holds a reference to this form, so a pending read must be
    ''' unhooked here. Otherwise a late reply would reach a closed form. When CheckTimer is already
    ''' Nothing, the reply or timeout path has already removed the handler.
    ''' </summary>
    Private Sub frm_Door_EntrySetting_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Not CheckTimer Is Nothing Then
                RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
                ' The exchange makes a timer callback that fires at the same moment find Nothing
                ' and return, so it shows no timeout message for a closed form.
                Dim t As System.Threading.Timer = System.Threading.Interlocked.Exchange(Of System.Threading.Timer)(CheckTimer, Nothing)
                If t IsNot Nothing Then t.Dispose()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frm_Door_EntrySetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ini must run before Read because DisplayAsync selects items by position in Zonelst and
        ' in the combos that ini fills.
        ini()
        ' Shows the form before the read request goes out, so the user sees it while the reply is
        ' pending.
        Me.Show()
        Read()
    End Sub

    Public Sub ini()
        Try
            ' Lets pending window messages run before the database load.
            System.Windows.Forms.Application.DoEvents()
            Using dt As DataTable = DBStore.LoadTimeZone("")
                For Each row As DataRow In dt.Rows
                    ' Item text is the ID in brackets followed by the name. Example: ID 3 named
                    ' Office gives "[3]:Office".
                    Dim strTemp As String = "[" & row("TimeZoneID") & "]:" & row("Name")
                    ' Only controls placed directly on the form are visited, and only those whose
                    ' runtime type name is exactly ComboBox. The listed names are skipped because
                    ' they hold the fixed option lists added below.
                    For Each ctrl As Control In Me.Controls
                        If ctrl.[GetType]().Name <> "ComboBox" Then
                            Continue For
                        End If
                        Select Case ctrl.Name
                            Case "cbo_AccessLogRecord", "cbo_DoorSensorMode", "cbo_MultipleBadgeTimeZoneIndex_Type", "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type", "cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type", "cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded", "cbo_RemoteGrantNeeded", "cbo_DualInterlockingChecking", "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out", "cbo_MultipleBadgeTimeZoneIndex_Type_Out", "cbo_DoorRelayEnergied"
                                Continue For
                        End Select
                        Dim c_ctrl As ComboBox = CType(ctrl, ComboBox)
                        c_ctrl.Items.Add(strTemp)
                    Next
                    ' Added once per row, after that row has gone into every time-zone combo,
                    ' which keeps the positions in Zonelst and in the combos parallel.
                    Zonelst.Add(CInt(row("TimeZoneID")))
                Next
            End Using

            '门磁检测方式
            cbo_DoorSensorMode.Items.Add(Pub.Lang.GetString("Form_Door_DoorSensorMode_NA"))
            ' For the fixed lists, the order of Add is the value encoding. DisplayAsync selects
            ' the device value as an index, and Write sends SelectedIndex back. Here 0 is not
            ' applicable and 1 is the common mode.
            cbo_DoorSensorMode.Items.Add(Pub.Lang.GetString("Form_Door_DoorSensorMode_Common"))
            ' Device value 0 is ignore, 1 is record and 2 is time attendance.
            cbo_AccessLogRecord.Items.Add(Pub.Lang.GetString("Form_Door_EntryLogRecordable_Ignore"))
            cbo_AccessLogRecord.Items.Add(Pub.Lang.GetString("Form_Door_EntryLogRecordable_Record"))
            cbo_AccessLogRecord.Items.Add(Pub.Lang.GetString("Form_Door_EntryLogRecordable_TA"))

            '多卡开
            cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Two"))
            ' Index 0 means two cards and 1 means three cards. Write sends this index as the extra
            ' value of the multi-badge parameters.
            cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Three"))
            cbo_MultipleBadgeTimeZoneIndex_Type_Out.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Two"))
            cbo_MultipleBadgeTimeZoneIndex_Type_Out.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Three"))
            cbo_MultipleBadgeTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Two"))
            cbo_MultipleBadgeTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Three"))
            cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Two"))
            cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Three"))

            '无上锁时区
            cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Items.Add(Pub.Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard_NotNeeded"))
            ' Index 0 is first card not needed and 1 is needed. Write sends it with the lock
            ' release time zone.
            cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Items.Add(Pub.Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard_Needed"))

            'Door Relay Energied 
            cbo_DoorRelayEnergied.Items.Add("None")
            ' Choosing index 2 shows Panel1 through the SelectedIndexChanged handler at the end of
            ' the class.
            cbo_DoorRelayEnergied.Items.Add("1 Relay")
            cbo_DoorRelayEnergied.Items.Add("2 Relay")
        Catch ex As Exception
            ' A failure part way through leaves the combos filled up to that point.
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub Read()
        System.Windows.Forms.Application.DoEvents()
        Dim ChannelID As String = String.Empty
        ' GetChannelID fills ChannelID by reference and returns False when the terminal is not
        ' connected. Write is then disabled, so defaults that were never read cannot be sent.
        If Terminal.GetChannelID(ChannelID, _TerminalID) = False Then
            btn_Write.Enabled = False
            MyBox.Show(Pub.Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        Else
            ' CByte raises an overflow exception for a door number outside 0 to 255, and Read does
            ' not catch it.
            Dim req As New TaldaLia.Request.GetDoorSettingForBFRequest(_TerminalID, CByte(_DoorNo))
            Dim z As New TaldaLia.Service.ExecuteArgz(ChannelID, req)
            ' A pending timer is cancelled through CheckTimeOut.
            If IsNothing(CheckTimer) = False Then
                ' Passing Nothing disposes an earlier pending timer without showing the timeout
                ' message.
                CheckTimeOut(Nothing)
            End If
            ' Removing first keeps the handler registered at most once when Read runs again.
            ' Removing a handler that is not attached does nothing.
            RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
            AddHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
            ' One-shot timer: due after 8000 ms with an infinite period. The state is Me, which is
            ' not Nothing, so a real expiry shows the message. It starts before Send, so a fast
            ' reply finds a timer to dispose.
            CheckTimer = New System.Threading.Timer(AddressOf CheckTimeOut, Me, 8000, System.Threading.Timeout.Infinite)
            Host.SendingQueue.Send(z)
        End If
    End Sub

    ''' <summary>
    ''' Called for every entity that arrives on the shared event, including replies meant for other
    ''' requests. Anything but a door-setting reply is ignored.
    ''' </summary>
    Public Sub HandleGetDataEntity(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        Try
            If Ea.CommandType <> TaldaLia.Define.CommandType.GetDoorSettingForBF Then
                Exit Sub
            End If
            ' Unhooked on the first matching reply, so later replies of the same type do not touch
            ' this form again.
            RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
            ' BeginInvoke needs a window handle. Without one the reply is dropped, and the timer
            ' is still disposed below. The ExecuteArgz goes as the sender argument of
            ' DisplayAsync.
            If Me.IsHandleCreated = True Then
                Me.BeginInvoke(New System.EventHandler(AddressOf DisplayAsync), New Object() {Ea, EventArgs.Empty})
            End If
            If IsNothing(CheckTimer) = False Then
                ' If the timeout callback already took the timer, the exchange returns Nothing and
                ' nothing is disposed.
                Dim t As System.Threading.Timer = System.Threading.Interlocked.Exchange(Of System.Threading.Timer)(CheckTimer, Nothing)
                If t IsNot Nothing Then t.Dispose()
            End If
        Catch ex As Exception
            MyBox.Show(ex.ToString, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub DisplayAsync(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The sender is the ExecuteArgz passed by BeginInvoke in HandleGetDataEntity.
            Dim Ea As TaldaLia.Service.ExecuteArgz = sender
            Dim EntityData As TaldaLia.Entity.GetDoorSettingForBFEntity = Ea.CallbackEntity
            ' A failed request shows the service's error text and leaves the controls unchanged.
            If Ea.IsCompleted = True Then
                ' Linear search from each zone ID on the device to a combo position. If a zone ID
                ' is not in Zonelst, that combo keeps its earlier selection, which is -1 right
                ' after load. Example: with Zonelst [0, 2, 5] and CardOnlyTimeZoneIndex 5, the
                ' card-only combo selects index 2.
                For i As Integer = 0 To Zonelst.Count - 1
                    If EntityData.FirstSpecifiedCardINTimeZoneIndex = Zonelst(i) Then cbo_FirstSpecifiedCardINTimeZoneIndex.SelectedIndex = i

                    If EntityData.MultipleBadgeAndPersonalPasswordTimeZoneIndex = Zonelst(i) Then cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.SelectedIndex = i
                    If EntityData.MultipleBadgeTimeZoneIndex = Zonelst(i) Then cbo_MultipleBadgeTimeZoneIndex.SelectedIndex = i
                    If EntityData.CardAndAdminPasswordTimeZoneIndex = Zonelst(i) Then cbo_CardAndAdminPasswordTimeZoneIndex.SelectedIndex = i
                    If EntityData.AdminPasswordTimeZoneIndex = Zonelst(i) Then cbo_AdminPasswordTimeZoneIndex.SelectedIndex = i
                    If EntityData.CardAndPersonalPasswordTimeZoneIndex = Zonelst(i) Then cbo_CardAndPersonalPasswordTimeZoneIndex.SelectedIndex = i
                    If EntityData.CommonPasswordTimeZoneIndex = Zonelst(i) Then cbo_CommonPasswordTimeZoneIndex.SelectedIndex = i
                    If EntityData.CardOnlyTimeZoneIndex = Zonelst(i) Then cbo_CardOnlyTimeZoneIndex.SelectedIndex = i
                    If EntityData.CardOrCommonPasswordTimeZoneIndex = Zonelst(i) Then cbo_CardOrCommonPasswordTimeZoneIndex.SelectedIndex = i

                    If EntityData.LockReleaseTimeZoneIndex = Zonelst(i) Then cbo_LockReleaseTimeZoneIndex.SelectedIndex = i

                    If EntityData.ExitButtonTimeZoneIndex = Zonelst(i) Then cbo_ExitButtonTimeZoneIndex.SelectedIndex = i

                    If EntityData.FirstSpecifiedCardINTimeZoneIndex_Out = Zonelst(i) Then cbo_FirstSpecifiedCardINTimeZoneIndex_Out.SelectedIndex = i

                    If EntityData.MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out = Zonelst(i) Then cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex = i
                    If EntityData.MultipleBadgeTimeZoneIndex_Out = Zonelst(i) Then cbo_MultipleBadgeTimeZoneIndex_Out.SelectedIndex = i
                    If EntityData.CardAndAdminPasswordTimeZoneIndex_Out = Zonelst(i) Then cbo_CardAndAdminPasswordTimeZoneIndex_Out.SelectedIndex = i
                    If EntityData.AdminPasswordTimeZoneIndex_Out = Zonelst(i) Then cbo_AdminPasswordTimeZoneIndex_Out.SelectedIndex = i
                    If EntityData.CardAndPersonalPasswordTimeZoneIndex_Out = Zonelst(i) Then
                        cbo_CardAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex = i
                    End If
                    If EntityData.CommonPasswordTimeZoneIndex_Out = Zonelst(i) Then cbo_CommonPasswordTimeZoneIndex_Out.SelectedIndex = i
                    If EntityData.CardOnlyTimeZoneIndex_Out = Zonelst(i) Then cbo_CardOnlyTimeZoneIndex_Out.SelectedIndex = i
                    If EntityData.CardOrCommonPasswordTimeZoneIndex_Out = Zonelst(i) Then cbo_CardOrCommonPasswordTimeZoneIndex_Out.SelectedIndex = i
                Next

                ' Device values are used directly as indexes. A value past the item count raises
                ' ArgumentOutOfRangeException, which the Catch reports, and the controls set after
                ' that point keep their old values.
                cbo_MultipleBadgeTimeZoneIndex_Type.SelectedIndex = EntityData.MultipleBadgeTimeZoneIndex_DoubleTriple
                cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.SelectedIndex = EntityData.MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple

                cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.SelectedIndex = EntityData.LockReleaseTimeZoneIndex_AfterFirstCardNeeded


                ' A NumericUpDown raises ArgumentOutOfRangeException when the value lies outside
                ' its Minimum and Maximum, and that ends the display in the same way.
                nup_AntiPassBackINLevel.Value = EntityData.AntiPassBackINLevel
                nup_AntiPassBackOutLevel.Value = EntityData.AntiPassBackOutLevel
                nup_LockReleaseTime.Value = EntityData.LockReleaseTime
                nup_DoorOpenDelayTime.Value = EntityData.DoorOpenDelayTime

                cbo_AccessLogRecord.SelectedIndex = EntityData.AccessLogRecord
                cbo_DoorSensorMode.SelectedIndex = EntityData.DoorSensorMode


                ' The device's StillOpenDelayTime is shown in the relay delay box, and Write sends
                ' it back under the same parameter.
                nup_DoorRelayDelayTime.Value = EntityData.StillOpenDelayTime

                nup_LockReleaseTime_Out.Value = EntityData.LockReleaseTime_Out
                nup_DoorOpenDelayTime_Out.Value = EntityData.DoorOpenDelayTime_Out


                ' Setting index 2 here raises SelectedIndexChanged, which makes Panel1 visible.
                cbo_DoorRelayEnergied.SelectedIndex = EntityData.DoorRelayEnergized

                cbo_MultipleBadgeTimeZoneIndex_Type_Out.SelectedIndex = EntityData.MultipleBadgeTimeZoneIndex_DoubleTriple_Out
                cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.SelectedIndex = EntityData.MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple_Out
            Else
                MyBox.Show(Ea.ErrorMessage, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread when the 8-second timer fires, and on the UI thread when called
    ''' from Read. Either way it unhooks the reply handler and disposes the timer; only the timer's
    ''' call shows the timeout message, on the UI thread. If the timer was already released it does
    ''' nothing more.
    ''' </summary>
    Public Sub CheckTimeOut(ByVal obj As Object)
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
        Dim t As System.Threading.Timer = System.Threading.Interlocked.Exchange(Of System.Threading.Timer)(CheckTimer, Nothing)
        If t Is Nothing Then Return
        t.Dispose()
        If obj Is Nothing Then Return
        ' The timer callback runs off the UI thread, so the message is posted through BeginInvoke.
        ' If the form has no handle, no message is shown.
        If Me.InvokeRequired Then
            If Me.IsHandleCreated Then Me.BeginInvoke(New MethodInvoker(AddressOf ShowTimeOut))
        Else
            ShowTimeOut()
        End If
    End Sub

    Private Sub ShowTimeOut()
        MyBox.Show(Pub.Lang.GetString("Message_Request_TimeOut"), Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub btn_Write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Write.Click
        Try
            Dim ChannelID As String = String.Empty
            ' Checked again on Write because the connection may drop after the read.
            If Terminal.GetChannelID(ChannelID, _TerminalID) = False Then
                MyBox.Show(Pub.Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim doorparas As New List(Of DoorSettingForBFRequest.DoorPara)
            ' Each time-zone parameter carries the In combo's zone ID, an extra value, the Out
            ' combo's zone ID and a second extra value. Zonelst is indexed by SelectedIndex, so a
            ' combo with nothing selected (-1) raises ArgumentOutOfRangeException. The Catch shows
            ' it and nothing is sent. Example: with Zonelst [0, 2, 5], In index 1 and Out index 0
            ' send zones 2 and 0.
            doorparas.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.FirstSpecifiedCardINTimeZoneIndex, Zonelst(cbo_FirstSpecifiedCardINTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_FirstSpecifiedCardINTimeZoneIndex_Out.SelectedIndex), 0))

            ' For the multi-badge parameters, the extra values are the In and Out card-count
            ' indexes (0 for two cards, 1 for three).
            doorparas.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.MultipleBadgeAndPersonalPasswordTimeZoneIndex, Zonelst(cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.SelectedIndex), cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.SelectedIndex, Zonelst(cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex), cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.SelectedIndex))
            doorparas.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.MultipleBadgeTimeZoneIndex, Zonelst(cbo_MultipleBadgeTimeZoneIndex.SelectedIndex), cbo_MultipleBadgeTimeZoneIndex_Type.SelectedIndex, Zonelst(cbo_MultipleBadgeTimeZoneIndex_Out.SelectedIndex), cbo_MultipleBadgeTimeZoneIndex_Type_Out.SelectedIndex))

            doorparas.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.CardAndAdminPasswordTimeZoneIndex, Zonelst(cbo_CardAndAdminPasswordTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_CardAndAdminPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            doorparas.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.AdminPasswordTimeZoneIndex, Zonelst(cbo_AdminPasswordTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_AdminPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            doorparas.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.CardAndPersonalPasswordTimeZoneIndex, Zonelst(cbo_CardAndPersonalPasswordTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_CardAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            doorparas.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.CommonPasswordTimeZoneIndex, Zonelst(cbo_CommonPasswordTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_CommonPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            doorparas.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.CardOnlyTimeZoneIndex, Zonelst(cbo_CardOnlyTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_CardOnlyTimeZoneIndex_Out.SelectedIndex), 0))
            doorparas.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.CardOrCommonPasswordTimeZoneIndex, Zonelst(cbo_CardOrCommonPasswordTimeZoneIndex.SelectedIndex), 0, Zonelst(cbo_CardOrCommonPasswordTimeZoneIndex_Out.SelectedIndex), 0))

            ' Three-argument form with no Out part: the lock release zone plus the first-card
            ' index.
            doorparas.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.LockReleaseTimeZoneIndex, Zonelst(cbo_LockReleaseTimeZoneIndex.SelectedIndex), cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.SelectedIndex))
            doorparas.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.ExitButtonTimeZoneIndex, Zonelst(cbo_ExitButtonTimeZoneIndex.SelectedIndex), 0))

            ' The In and Out anti-passback levels travel together in one parameter.
            doorparas.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.AntiPassBackLevel, Convert.ToInt32(nup_AntiPassBackINLevel.Value), Convert.ToInt32(nup_AntiPassBackOutLevel.Value)))
            doorparas.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.LockReleaseTime, Convert.ToInt32(nup_LockReleaseTime.Value), 0))
            doorparas.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.DoorOpenDelayTime, Convert.ToInt32(nup_DoorOpenDelayTime.Value), 0))

            ' Fixed-list settings send SelectedIndex as the value, so the item order in ini must
            ' match what the device expects.
            doorparas.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.AccessLogRecord, cbo_AccessLogRecord.SelectedIndex, 0))
            doorparas.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.DoorSensorMode, cbo_DoorSensorMode.SelectedIndex, 0))
            doorparas.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.StillOpenDelayTime, Convert.ToInt32(nup_DoorRelayDelayTime.Value), 0))

            doorparas.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.DoorRelayEnergized, cbo_DoorRelayEnergied.SelectedIndex, 0))
            doorparas.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.LockReleaseTime_Out, Convert.ToInt32(nup_LockReleaseTime_Out.Value), 0))
            doorparas.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.DoorOpenDelayTime_Out, Convert.ToInt32(nup_DoorOpenDelayTime_Out.Value), 0))

            ' All parameters for this door go in one request, on the channel found above.
            Dim req As New TaldaLia.Request.DoorSettingForBFRequest(_TerminalID, CByte(_DoorNo), doorparas)
            Dim z As New TaldaLia.Service.ExecuteArgz(ChannelID, req)
            Dim lst As New List(Of TaldaLia.Service.ExecuteArgz)
            lst.Add(z)
            ' The executor form is shown modally. This form closes after it returns, whatever the
            ' outcome.
            Dim f As Form = Executor.CreateForm(lst, Nothing, "")
            f.ShowDialog()
            Me.Close()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub SetLang()
        Me.Text = Pub.Lang.GetString("Form_Door_DoorConfigure")
        ' The L1 to L9 prefixes number the nine time-zone rows from the bottom up.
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
        ' Reuses the localized seconds text that was set a few lines above.
        lblSec2.Text = lbl_DoorCloseDelayTime_Unit.Text
        lbl_DoorRelayDelayTime.Text = Pub.Lang.GetString("Form_Door_StillOpenDelayTime")
        btn_Write.Text = Pub.Lang.GetString("Form_Button_OK")
        btn_Cancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
    End Sub

    ''' <summary>
    ''' Panel1 is shown only for index 2 ("2 Relay"). Any other index, including -1, hides it.
    ''' </summary>
    Private Sub cbo_DoorRelayEnergied_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_DoorRelayEnergied.SelectedIndexChanged
        Dim ind As Integer = cbo_DoorRelayEnergied.SelectedIndex
        If ind = 2 Then
            Panel1.Visible = True
        Else
            Panel1.Visible = False
        End If
    End Sub

End Class
