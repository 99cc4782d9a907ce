' Lets the user view and change one door's settings on a terminal. Loading the form fills the
' combo boxes: time-zone names from the database, with their IDs kept in Zonelst in the same
' order, plus fixed option lists. It then sends an asynchronous read request. A one-shot timer and
' an event subscription wait for the reply, and whichever of the reply or the timeout comes first
' clears the timer. DisplayAsync maps the returned zone IDs back to combo positions. The Write
' button does the reverse: it maps selected positions back to zone IDs and sends them in one write
' request.
Imports TaldaLia

Imports TaldaLia.Request
Imports TaldaLia.Entity
Imports System.Collections.Generic
Imports Pub

Public Class frm_Door_EntrySettingBF670W
    ''' <summary>
    ''' Terminal and door passed to the constructor; every read and write request is addressed with
    ''' them.
    ''' </summary>
    Private _TerminalID As Integer = 0
    Private _DoorNo As Integer = 0
    ''' <summary>
    ''' Time-zone IDs in the order their "[id]:name" entries were added to the zone combo boxes, so
    ''' position i in any such combo means Zonelst(i) in both directions.
    ''' </summary>
    Private Zonelst As New List(Of Integer)
    ''' <summary>
    ''' Non-Nothing only while a read reply is awaited. Whoever finishes the wait takes it with
    ''' Interlocked.Exchange and disposes it.
    ''' </summary>
    Private CheckTimer As System.Threading.Timer

    Public Sub New(ByVal TerminalID As Integer, ByVal DoorNo As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me._TerminalID = TerminalID
        ' Formatting and language texts are applied here, before Load fills the lists and sends
        ' the read.
        Me._DoorNo = DoorNo
        Formator.FormatForm(Me)
        SetLang()
    End Sub
    ''' <summary>
    ''' Cancels a pending read without a message and unsubscribes the reply handler, so a late reply
    ''' is not shown on a closing form. Errors are swallowed so closing always goes ahead.
    ''' </summary>
    Private Sub frm_Door_EntrySetting_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If (Not CheckTimer Is Nothing) Then
                CheckTimeOut(Nothing)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The lists must be filled before Read, because DisplayAsync selects positions in them.
    ''' </summary>
    Private Sub frm_Door_EntrySetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ini()
        ' Puts the filled form on screen before the read request goes out, since the reply arrives
        ' later.
        Me.Show()
        Read()
    End Sub
    ''' <summary>
    ''' Fills every selection list. A failure part way stops filling, leaving the remaining lists
    ''' empty.
    ''' </summary>
    Public Sub ini()
        Try
            Application.DoEvents()
            ' Loads the time-zone rows. Each row becomes one entry in every zone combo and one ID
            ' in Zonelst, keeping the two aligned.
            Using dt As DataTable = DBStore.LoadTimeZone("")
                For Each dr As DataRow In dt.Rows
                    Dim Content As String = "[" & dr("TimeZoneID") & "]:" & dr("Name")
                    ' Me.Controls holds only the form's direct children, so combo boxes nested
                    ' inside containers are not reached by this loop.
                    For Each ctl As Control In Me.Controls
                        ' The check uses the exact type name, so controls derived from ComboBox
                        ' are skipped as well.
                        If Not ctl.GetType().Name = "ComboBox" Then
                            Continue For
                        End If
                        Select Case ctl.Name
                            ' These combos take fixed option lists further down instead of time
                            ' zones.
                            Case "cbo_AccessLogRecord", "cbo_DoorSensorMode", "cbo_MultipleBadgeTimeZoneIndex_Type", "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type", "cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type", "cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded", "cbo_RemoteGrantNeeded", "cbo_DualInterlockingChecking", "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out", "cbo_MultipleBadgeTimeZoneIndex_Type_Out", "cbo_DoorRelayEnergied"
                                'Do Nothing
                            Case Else

                                Dim cbo As ComboBox = CType(ctl, ComboBox)
                                cbo.Items.Add(Content)

                        End Select

                    Next
                    ' Added once per row, outside the control loop, so Zonelst has exactly one ID
                    ' per zone entry in each combo.
                    Zonelst.Add(CInt(dr("TimeZoneID")))
                Next
            End Using
            ' For the fixed lists below, the position of an item is the code that is read and
            ' written, so the order of these Add calls must not change. For example,
            ' DoorSensorMode 2 selects the third item added here.
            cbo_DoorSensorMode.Items.Add(Lang.GetString("Form_Door_DoorSensorMode_NA"))
            cbo_DoorSensorMode.Items.Add(Lang.GetString("Form_Door_DoorSensorMode_Common"))
            cbo_DoorSensorMode.Items.Add(Lang.GetString("Form_Door_DoorSensorMode_Route"))

            cbo_AccessLogRecord.Items.Add(Lang.GetString("Form_Door_EntryLogRecordable_Ignore"))
            cbo_AccessLogRecord.Items.Add(Lang.GetString("Form_Door_EntryLogRecordable_Record"))
            cbo_AccessLogRecord.Items.Add(Lang.GetString("Form_Door_EntryLogRecordable_TA"))

            ' Position 0 means two cards and 1 means three, for all four multiple-badge type
            ' combos.
            cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.Items.Add(Lang.GetString("Form_Door_CardNeeded_Two"))
            cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.Items.Add(Lang.GetString("Form_Door_CardNeeded_Three"))
            cbo_MultipleBadgeTimeZoneIndex_Type_Out.Items.Add(Lang.GetString("Form_Door_CardNeeded_Two"))
            cbo_MultipleBadgeTimeZoneIndex_Type_Out.Items.Add(Lang.GetString("Form_Door_CardNeeded_Three"))

            cbo_MultipleBadgeTimeZoneIndex_Type.Items.Add(Lang.GetString("Form_Door_CardNeeded_Two"))
            cbo_MultipleBadgeTimeZoneIndex_Type.Items.Add(Lang.GetString("Form_Door_CardNeeded_Three"))

            cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.Items.Add(Lang.GetString("Form_Door_CardNeeded_Two"))
            cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.Items.Add(Lang.GetString("Form_Door_CardNeeded_Three"))
            ' Position 0 means the first card is not needed and 1 means it is; that position is
            ' sent as the second value of the lock-release parameter.
            cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Items.Add(Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard_NotNeeded"))
            cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Items.Add(Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard_Needed"))
            ' Position 2 ("2 Relay") is the one that shows Panel1 in the SelectedIndexChanged
            ' handler.
            cbo_DoorRelayEnergied.Items.Add("None")
            cbo_DoorRelayEnergied.Items.Add("1 Relay")
            cbo_DoorRelayEnergied.Items.Add("2 Relay")

            cbo_DualInterlockingChecking.Items.Add(Lang.GetString("Form_Door_DualInterLock_Disabled"))
            cbo_DualInterlockingChecking.Items.Add(Lang.GetString("Form_Door_DualInterLock_Enabled"))
        Catch ex As Exception
            ' The error is shown and the form stays open with whatever lists were filled so far.
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
    End Sub
    ''' <summary>
    ''' Sends the read request and returns at once; the result arrives through HandleGetDataEntity,
    ''' or CheckTimeOut fires after 8 seconds.
    ''' </summary>
    Public Sub Read()
        Application.DoEvents()
        Dim ChannelID As String = String.Empty
        ' Without a channel the terminal is treated as offline, and Write is disabled because the
        ' form holds no loaded values to send back.
        If Not Terminal.GetChannelID(ChannelID, _TerminalID) Then
            Me.btn_Write.Enabled = False
            MyBox.Show(Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        ' CByte needs a door number from 0 to 255; anything else throws OverflowException.
        Dim req As New GetDoorSettingForBFRequest(Me._TerminalID, CByte(Me._DoorNo))
        Dim Ea As New Service.ExecuteArgz(ChannelID, req)
        ' A read still pending is cancelled silently first, so only one timer is alive at a time.
        If Not IsNothing(CheckTimer) Then
            CheckTimeOut(Nothing)
        End If
        ' Removing before adding keeps a single subscription, even if Read runs again while one is
        ' still attached.
        RemoveHandler Service.Events.OnEntityDataArrivalEvent, AddressOf Me.HandleGetDataEntity
        AddHandler Service.Events.OnEntityDataArrivalEvent, AddressOf Me.HandleGetDataEntity
        ' Fires once after 8000 ms because the period is Infinite. The state Me is non-Nothing,
        ' which tells CheckTimeOut that a real timeout occurred and the message should be shown.
        CheckTimer = New System.Threading.Timer(AddressOf CheckTimeOut, Me, 8000, System.Threading.Timeout.Infinite)
        ' Sent only after the handler and timer are in place, so a fast reply is not missed.
        Host.SendingQueue.Send(Ea)
    End Sub
    ''' <summary>
    ''' Runs on the thread that raises the arrival event, so all control access is passed to the UI
    ''' thread.
    ''' </summary>
    Public Sub HandleGetDataEntity(ByVal Ea As Service.ExecuteArgz)
        Try
            ' Replies of any other command type are ignored, and the handler stays subscribed
            ' until a GetDoorSettingForBF reply or the timeout.
            If Ea.CommandType <> Define.CommandType.GetDoorSettingForBF Then
                Return
            End If
            ' Unsubscribes before displaying, so a second reply of the same type is not shown
            ' twice.
            RemoveHandler Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
            If Me.IsHandleCreated Then
                ' BeginInvoke passes the reply as the sender argument of DisplayAsync. If the form
                ' has no window handle, the reply is dropped, but the timer is still cleared
                ' below.
                Me.BeginInvoke(New EventHandler(AddressOf DisplayAsync), Ea, EventArgs.Empty)
            End If
            ' Same atomic take as in CheckTimeOut. If the reply wins, a timer callback that fires
            ' later finds Nothing and shows no timeout message.
            Dim t As System.Threading.Timer = System.Threading.Interlocked.Exchange(Of System.Threading.Timer)(CheckTimer, Nothing)
            If Not IsNothing(t) Then
                t.Dispose()
            End If
        Catch ex As Exception
            MyBox.Show(ex.ToString, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the UI thread. Each zone ID is matched against Zonelst, and the matching position is
    ''' selected in its combo.
    ''' </summary>
    Public Sub DisplayAsync(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim Ea As Service.ExecuteArgz = CType(sender, Service.ExecuteArgz)
            Dim Entity As GetDoorSettingForBFEntity = CType(Ea.CallbackEntity, GetDoorSettingForBFEntity)
            ' On failure, only the error message is shown and all controls keep their current
            ' values.
            If Ea.IsCompleted Then
                ' Example: with Zonelst = {1, 5, 9} and CardOnlyTimeZoneIndex = 5, the match is at
                ' i = 1, so the second entry "[5]:…" is selected. An ID not in Zonelst leaves that
                ' combo unchanged. If an ID appears twice, the later position wins because the
                ' loop keeps going.
                For i As Integer = 0 To Me.Zonelst.Count - 1
                    If Entity.FirstSpecifiedCardINTimeZoneIndex = Me.Zonelst(i) Then
                        Me.cbo_FirstSpecifiedCardINTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.MultipleBadgeAndPersonalPasswordTimeZoneIndex = Me.Zonelst(i) Then
                        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.MultipleBadgeTimeZoneIndex = Me.Zonelst(i) Then
                        Me.cbo_MultipleBadgeTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.CardAndAdminPasswordTimeZoneIndex = Me.Zonelst(i) Then
                        Me.cbo_CardAndAdminPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.AdminPasswordTimeZoneIndex = Me.Zonelst(i) Then
                        Me.cbo_AdminPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.CardAndPersonalPasswordTimeZoneIndex = Me.Zonelst(i) Then
                        Me.cbo_CardAndPersonalPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.CommonPasswordTimeZoneIndex = Me.Zonelst(i) Then
                        Me.cbo_CommonPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.CardOnlyTimeZoneIndex = Me.Zonelst(i) Then
                        Me.cbo_CardOnlyTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.CardOrCommonPasswordTimeZoneIndex = Me.Zonelst(i) Then
                        Me.cbo_CardOrCommonPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.LockReleaseTimeZoneIndex = Me.Zonelst(i) Then
                        Me.cbo_LockReleaseTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.ExitButtonTimeZoneIndex = Me.Zonelst(i) Then
                        Me.cbo_ExitButtonTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.FirstSpecifiedCardINTimeZoneIndex_Out = Me.Zonelst(i) Then
                        Me.cbo_FirstSpecifiedCardINTimeZoneIndex_Out.SelectedIndex = i
                    End If
                    If Entity.MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out = Me.Zonelst(i) Then
                        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex = i
                    End If
                    If Entity.MultipleBadgeTimeZoneIndex_Out = Me.Zonelst(i) Then
                        Me.cbo_MultipleBadgeTimeZoneIndex_Out.SelectedIndex = i
                    End If
                    If Entity.CardAndAdminPasswordTimeZoneIndex_Out = Me.Zonelst(i) Then
                        Me.cbo_CardAndAdminPasswordTimeZoneIndex_Out.SelectedIndex = i
                    End If
                    If Entity.AdminPasswordTimeZoneIndex_Out = Me.Zonelst(i) Then
                        Me.cbo_AdminPasswordTimeZoneIndex_Out.SelectedIndex = i
                    End If
                    If Entity.CardAndPersonalPasswordTimeZoneIndex_Out = Me.Zonelst(i) Then
                        Me.cbo_CardAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex = i
                    End If
                    If Entity.CommonPasswordTimeZoneIndex_Out = Me.Zonelst(i) Then
                        Me.cbo_CommonPasswordTimeZoneIndex_Out.SelectedIndex = i
                    End If
                    If Entity.CardOnlyTimeZoneIndex_Out = Me.Zonelst(i) Then
                        Me.cbo_CardOnlyTimeZoneIndex_Out.SelectedIndex = i
                    End If
                    If Entity.CardOrCommonPasswordTimeZoneIndex_Out = Me.Zonelst(i) Then
                        Me.cbo_CardOrCommonPasswordTimeZoneIndex_Out.SelectedIndex = i
                    End If
                Next

                ' These reply values are used directly as list positions. A value past the end of
                ' a list throws, the catch reports it, and the controls after it stay unset.
                Me.cbo_MultipleBadgeTimeZoneIndex_Type.SelectedIndex = Entity.MultipleBadgeTimeZoneIndex_DoubleTriple
                Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.SelectedIndex = Entity.MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple
                Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.SelectedIndex = Entity.LockReleaseTimeZoneIndex_AfterFirstCardNeeded


                ' NumericUpDown.Value throws ArgumentOutOfRangeException when the value is outside
                ' the control's Minimum–Maximum range, which also ends filling at this point.
                Me.nup_AntiPassBackINLevel.Value = Entity.AntiPassBackINLevel
                Me.nup_AntiPassBackOutLevel.Value = Entity.AntiPassBackOutLevel
                Me.nup_LockReleaseTime.Value = Entity.LockReleaseTime
                Me.nup_DoorOpenDelayTime.Value = Entity.DoorOpenDelayTime

                Me.cbo_AccessLogRecord.SelectedIndex = Entity.AccessLogRecord
                Me.cbo_DoorSensorMode.SelectedIndex = Entity.DoorSensorMode
                Me.cbo_DualInterlockingChecking.SelectedIndex = Entity.DualInterlockingChecking
                Me.nup_LockReleaseTime_Out.Value = Entity.LockReleaseTime_Out
                Me.nup_DoorOpenDelayTime_Out.Value = Entity.DoorOpenDelayTime_Out
                ' CInt turns the stored relay value into the position in the None / 1 Relay / 2
                ' Relay list.
                Me.cbo_DoorRelayEnergied.SelectedIndex = CInt(Entity.DoorRelayEnergized)
                Me.cbo_MultipleBadgeTimeZoneIndex_Type_Out.SelectedIndex = Entity.MultipleBadgeTimeZoneIndex_DoubleTriple_Out
                Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.SelectedIndex = Entity.MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple_Out
            Else
                ' The error message comes from the reply itself and is shown with an empty
                ' caption.
                MyBox.Show(Ea.ErrorMessage, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
    End Sub
    ''' <summary>
    ''' Called by the one-shot timer on a thread-pool thread after 8 seconds with no reply. Read and
    ''' FormClosing also call it directly with Nothing to cancel a pending request, and then no
    ''' timeout message is shown. The timer is taken and cleared in one step, so it is disposed once.
    ''' </summary>
    Public Sub CheckTimeOut(ByVal obj As Object)
        ' Unsubscribing first means a reply arriving after the cancel or timeout is not displayed.
        RemoveHandler Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
        Dim t As System.Threading.Timer = System.Threading.Interlocked.Exchange(Of System.Threading.Timer)(CheckTimer, Nothing)
        If t Is Nothing Then
            Return
        End If
        t.Dispose()
        ' A direct cancel (obj Nothing) ends here with no message. The handle check is needed
        ' because BeginInvoke fails when the form has no window handle.
        If obj Is Nothing OrElse Not Me.IsHandleCreated Then
            Return
        End If
        ' The timer callback runs on a thread-pool thread, so the message is shown through the UI
        ' thread.
        Me.BeginInvoke(New MethodInvoker(AddressOf ShowTimeOut))
    End Sub

    Private Sub ShowTimeOut()
        MyBox.Show(Lang.GetString("Message_Request_TimeOut"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Builds one request from all controls, lets the execution dialog send it, then closes this
    ''' form whatever the dialog's result.
    ''' </summary>
    Private Sub btn_Write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Write.Click
        Try
            Dim ChannelId As String = String.Empty
            ' The connection is checked again here because it may have dropped since Read.
            If Not Terminal.GetChannelID(ChannelId, _TerminalID) Then
                MyBox.Show(Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            ' Zone parameters take (in zone ID, in type, out zone ID, out type); the others take
            ' two values. A zone combo with nothing selected has SelectedIndex -1, so Zonelst.Item
            ' throws, the catch shows the message, and nothing is sent.
            Dim ItemPara As New List(Of DoorSettingForBFRequest.DoorPara)
            ItemPara.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.FirstSpecifiedCardINTimeZoneIndex, Me.Zonelst.Item(Me.cbo_FirstSpecifiedCardINTimeZoneIndex.SelectedIndex), 0, Me.Zonelst.Item(Me.cbo_FirstSpecifiedCardINTimeZoneIndex_Out.SelectedIndex), 0))
            ' Example: if the in combo shows position 2 of zones {1, 5, 9}, zone ID 9 is sent,
            ' followed by the type position (0 two cards, 1 three).
            ItemPara.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.MultipleBadgeAndPersonalPasswordTimeZoneIndex, Me.Zonelst.Item(Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.SelectedIndex), Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.SelectedIndex, Me.Zonelst.Item(Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex), Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.SelectedIndex))
            ItemPara.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.MultipleBadgeTimeZoneIndex, Me.Zonelst.Item(Me.cbo_MultipleBadgeTimeZoneIndex.SelectedIndex), Me.cbo_MultipleBadgeTimeZoneIndex_Type.SelectedIndex, Me.Zonelst.Item(Me.cbo_MultipleBadgeTimeZoneIndex_Out.SelectedIndex), Me.cbo_MultipleBadgeTimeZoneIndex_Type_Out.SelectedIndex))
            ItemPara.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.CardAndAdminPasswordTimeZoneIndex, Me.Zonelst.Item(Me.cbo_CardAndAdminPasswordTimeZoneIndex.SelectedIndex), 0, Me.Zonelst.Item(Me.cbo_CardAndAdminPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            ItemPara.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.AdminPasswordTimeZoneIndex, Me.Zonelst.Item(Me.cbo_AdminPasswordTimeZoneIndex.SelectedIndex), 0, Me.Zonelst.Item(Me.cbo_AdminPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            ItemPara.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.CardAndPersonalPasswordTimeZoneIndex, Me.Zonelst.Item(Me.cbo_CardAndPersonalPasswordTimeZoneIndex.SelectedIndex), 0, Me.Zonelst.Item(Me.cbo_CardAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            ItemPara.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.CommonPasswordTimeZoneIndex, Me.Zonelst.Item(Me.cbo_CommonPasswordTimeZoneIndex.SelectedIndex), 0, Me.Zonelst.Item(Me.cbo_CommonPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            ItemPara.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.CardOnlyTimeZoneIndex, Me.Zonelst.Item(Me.cbo_CardOnlyTimeZoneIndex.SelectedIndex), 0, Me.Zonelst.Item(Me.cbo_CardOnlyTimeZoneIndex_Out.SelectedIndex), 0))
            ItemPara.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.CardOrCommonPasswordTimeZoneIndex, Me.Zonelst.Item(Me.cbo_CardOrCommonPasswordTimeZoneIndex.SelectedIndex), 0, Me.Zonelst.Item(Me.cbo_CardOrCommonPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            ' Sends the lock-release zone ID plus the first-card-needed position (0 not needed, 1
            ' needed).
            ItemPara.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.LockReleaseTimeZoneIndex, Me.Zonelst.Item(Me.cbo_LockReleaseTimeZoneIndex.SelectedIndex), Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.SelectedIndex))
            ItemPara.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.ExitButtonTimeZoneIndex, Me.Zonelst.Item(Me.cbo_ExitButtonTimeZoneIndex.SelectedIndex), 0))
            ' The IN and OUT anti-passback levels travel together as the two values of one
            ' parameter.
            ItemPara.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.AntiPassBackLevel, System.Convert.ToInt32(Me.nup_AntiPassBackINLevel.Value), System.Convert.ToInt32(Me.nup_AntiPassBackOutLevel.Value)))
            ' The fixed-list parameters from here on send the combo position itself as the code,
            ' in the order the items were added in ini.
            ItemPara.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.DualInterlockingChecking, Me.cbo_DualInterlockingChecking.SelectedIndex, 0))
            ItemPara.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.LockReleaseTime, System.Convert.ToInt32(Me.nup_LockReleaseTime.Value), 0))
            ItemPara.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.DoorOpenDelayTime, System.Convert.ToInt32(Me.nup_DoorOpenDelayTime.Value), 0))
            ItemPara.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.AccessLogRecord, Me.cbo_AccessLogRecord.SelectedIndex, 0))
            ItemPara.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.DoorSensorMode, Me.cbo_DoorSensorMode.SelectedIndex, 0))
            ItemPara.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.DoorRelayEnergized, Me.cbo_DoorRelayEnergied.SelectedIndex, 0))
            ItemPara.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.LockReleaseTime_Out, System.Convert.ToInt32(Me.nup_LockReleaseTime_Out.Value), 0))
            ItemPara.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.DoorOpenDelayTime_Out, System.Convert.ToInt32(Me.nup_DoorOpenDelayTime_Out.Value), 0))
            ' The door number goes through CByte here too, so it must again fit 0 to 255.
            Dim req As New DoorSettingForBFRequest(Me._TerminalID, CByte(Me._DoorNo), ItemPara)
            Dim Ea As New Service.ExecuteArgz(ChannelId, req)
            Dim lstEa As New List(Of Service.ExecuteArgz)
            lstEa.Add(Ea)
            ' The one request is wrapped in a list because the executor takes a batch; its dialog
            ' carries out the send.
            Dim frm As Form = Executor.CreateForm(lstEa, Nothing, "")
            frm.ShowDialog()
            ' The settings form closes after the dialog returns, whether or not the write
            ' succeeded.
            Me.Close()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return
        End Try
    End Sub
    ''' <summary>
    ''' Only sets texts; the lists are filled in ini. The zone row labels get fixed prefixes L9 down
    ''' to L1 ahead of their translated text.
    ''' </summary>
    Public Sub SetLang()
        Me.Text = Lang.GetString("Form_Door_DoorConfigure")
        Me.lbl_FirstCardIn_TZ.Text = "L9 " & Lang.GetString("Form_Door_FirstFingerprintIn_TimeZone")
        Me.lbl_MultiCardAndPersonalPassword_TZ.Text = "L8 " & Lang.GetString("Form_Door_MultiFingerprint_TimeZone")
        Me.lbl_MultiCard_TZ.Text = "L7 " & Lang.GetString("Form_Door_MultiCard_TimeZone")
        Me.lbl_CardAndAdminPassword_TZ.Text = "L6 " & Lang.GetString("Form_Door_CardAndAdminPasswordAndFingerprint_TimeZone")
        Me.lbl_AdminPassword_TZ.Text = "L5 " & Lang.GetString("Form_Door_FingerprintAndPersonalPassword_TimeZone")
        Me.lbl_CardAndPersonalPassword_TZ.Text = "L4 " & Lang.GetString("Form_Door_CardAndPassword_Or_CardAndFingerprint_TimeZone")
        Me.lbl_Password_TZ.Text = "L3 " & Lang.GetString("Form_Door_PasswordOrFingerprint_TimeZone")
        Me.lbl_Card_TZ.Text = "L2 " & Lang.GetString("Form_Door_Card_TimeZone")
        Me.lbl_CardOrPassword_TZ.Text = "L1 " & Lang.GetString("Form_Door_CardOrPasswordOrFingerprint_TimeZone")


        ' The lock-release, exit-button and other setting labels below carry no L prefix.
        Me.lbl_LockRelease_TZ.Text = Lang.GetString("Form_Door_LockRelease_TimeZone")
        Me.lbl_LockRelease_TZ_FirstCard.Text = Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard")
        Me.lbl_ExitButton_TZ.Text = Lang.GetString("Form_Door_ExitButton_TimeZone")

        Me.lbl_AntiPassBack_Level.Text = Lang.GetString("Form_Door_AntiPassBack_Level")
        Me.lbl_AntiPassBack_Level_In.Text = Lang.GetString("Form_Door_AntiPassBack_Level_In")
        Me.lbl_AntiPassBack_Level_Out.Text = Lang.GetString("Form_Door_AntiPassBack_Level_Out")

        Me.lbl_DoorCloseDelayTime.Text = Lang.GetString("Form_Door_DoorOpenDelayTime")
        Me.lbl_DoorCloseDelayTime_Unit.Text = Lang.GetString("DateTime_Second")
        Me.lbl_DoorCloseDelayTime_Unit_Out.Text = Lang.GetString("DateTime_Second")

        Me.lbl_DoorOpenDelayTime.Text = Lang.GetString("Form_Door_DoorCloseDelayTime")
        Me.lbl_DoorOpenDelayTime_Unit.Text = Lang.GetString("DateTime_Second")
        Me.lbl_DoorOpenDelayTime_Unit_Out.Text = Lang.GetString("DateTime_Second")

        Me.lbl_EntryLogRecordable.Text = Lang.GetString("Form_Door_EntryLogRecordable")

        Me.lbl_DoorSensorMode.Text = Lang.GetString("Form_Door_DoorSensorMode")
        ' Headings for the IN and OUT columns; controls ending in _Out hold the OUT values.
        Me.lbl_In.Text = Lang.GetString("Form_Door_DirectionIn")
        Me.lbl_Out.Text = Lang.GetString("Form_Door_DirectionOut")

        Me.lbl_DoorRelayEnergied.Text = Lang.GetString("Form_Door_EnableRelay")


        Me.lbl_DualInterLock.Text = Lang.GetString("Form_Door_DualInterLock")

        ' btn_Write confirms and writes; the Write handler is what sends the settings.
        Me.btn_Write.Text = Lang.GetString("Form_Button_OK")
        Me.btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
    End Sub



    ''' <summary>
    ''' Panel1 is shown only for position 2 ("2 Relay"). This also runs when DisplayAsync sets the
    ''' value from the reply.
    ''' </summary>
    Private Sub cbo_DoorRelayEnergied_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_DoorRelayEnergied.SelectedIndexChanged
        If Me.cbo_DoorRelayEnergied.SelectedIndex = 2 Then
            Me.Panel1.Visible = True
        Else
            Me.Panel1.Visible = False
        End If
    End Sub
End Class
