' Reads one door's access settings from a terminal, shows them for editing and sends the edited
' values back. The constructor stores the terminal and door, localizes the form and locks both
' panels for one model type. On load, ini fills every time-zone combo box from the database and
' records the zone IDs in Zonelst in the same order, so a combo index maps to a zone ID. Read then
' sends an asynchronous request guarded by an 8-second one-shot timer. HandleGetDataEntity
' receives the reply on an event, hands it to DisplayAsync on the UI thread, and btn_Write_Click
' maps selections back through Zonelst.
Imports Custom
Imports TaldaLia.Entity
Imports System.Collections.Generic
Imports System.Data
Imports TaldaLia.Request

Public Class frm_Door_EntrySetting

    Private _TerminalID As Integer = 0
    Private _DoorNo As Integer = 0
    ''' <summary>
    ''' Time-zone IDs in the order their text was added to each time-zone combo, so item i of any
    ''' such combo stands for Zonelst(i). DisplayAsync and btn_Write_Click both rely on this
    ''' alignment.
    ''' </summary>
    Private Zonelst As New List(Of Integer)
    ''' <summary>
    ''' Non-Nothing only while a read request is outstanding. HandleGetDataEntity and CheckTimeOut
    ''' each take it with Interlocked.Exchange, so only one of them acts on a given request.
    ''' </summary>
    Private CheckTimer As System.Threading.Timer
    ''' <summary>
    ''' InitializeComponent must run first, because formatting, SetLang and the panel locking all
    ''' touch designer-created controls.
    ''' </summary>
    Sub New(ByVal TerminalID As Integer, ByVal DoorNo As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _TerminalID = TerminalID
        _DoorNo = DoorNo
        Globals.Formator.FormatForm(Me)
        SetLang()
        Dim MT As LorrilorDefine.ModelType = Terminal.GetModelType(TerminalID)
        ' For Webpass terminals both panels are disabled, so their controls can't be edited. ini
        ' still fills them, and DisplayAsync still shows values in them.
        If MT = LorrilorDefine.ModelType.Webpass Then
            Panel1.Enabled = False
            Panel2.Enabled = False
        Else

        End If
    End Sub
    ''' <summary>
    ''' Cancels a pending read without a message. It unhooks the reply handler and disposes the
    ''' timer, so a late reply or time-out no longer reaches this form. Exceptions are swallowed so
    ''' closing is never blocked.
    ''' </summary>
    Private Sub frm_Door_EntrySetting_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Not CheckTimer Is Nothing Then
                CheckTimeOut(Nothing)
            End If
        Catch ex As Exception
        End Try

    End Sub
    Private Sub frm_Door_EntrySetting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ini must finish before Read, because DisplayAsync needs the filled combos and Zonelst to
        ' map incoming values. Show makes the form visible before the request is sent.
        Me.ini()
        Me.Show()
        Me.Read()
    End Sub
    ''' <summary>
    ''' For each time-zone row, adds "[ID]:Name" to every ComboBox placed directly on the form,
    ''' Panel1 or Panel2, then appends the ID to Zonelst. For example, rows with IDs 1 and 5 give
    ''' items "[1]:…" at index 0 and "[5]:…" at index 1, and Zonelst {1, 5}. The eight option combos
    ''' listed below are skipped and get fixed lists afterwards.
    ''' </summary>
    Sub ini()
        Try
            Application.DoEvents()
            Using dt As DataTable = Globals.DBStore.LoadTimeZone("")
                For Each dr As DataRow In dt.Rows
                    Dim zoneText As String = "[" & dr("TimeZoneID") & "]:" & dr("Name")
                    For Each v As Control In Me.Controls
                        ' The check compares the exact runtime type name, so a control derived
                        ' from ComboBox would not match and would stay empty.
                        If v.GetType().Name <> "ComboBox" Then
                            Continue For
                        End If
                        Select Case v.Name
                            ' These combos hold fixed option lists rather than time zones, so zone
                            ' text must not be added to them.
                            Case "cbo_AccessLogRecord", "cbo_DoorSensorMode", "cbo_MultipleBadgeTimeZoneIndex_Type", "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type", "cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type", _
                                 "cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded", "cbo_RemoteGrantNeeded", "cbo_DualInterlockingChecking"
                                Continue For
                        End Select
                        Dim cbo As ComboBox = v
                        cbo.Items.Add(zoneText)
                    Next
                    For Each v As Control In Me.Panel1.Controls
                        If v.GetType().Name <> "ComboBox" Then
                            Continue For
                        End If
                        Select Case v.Name
                            Case "cbo_AccessLogRecord", "cbo_DoorSensorMode", "cbo_MultipleBadgeTimeZoneIndex_Type", "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type", "cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type", _
                                 "cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded", "cbo_RemoteGrantNeeded", "cbo_DualInterlockingChecking"
                                Continue For
                        End Select
                        Dim cbo As ComboBox = v
                        cbo.Items.Add(zoneText)
                    Next
                    For Each v As Control In Me.Panel2.Controls
                        If v.GetType().Name <> "ComboBox" Then
                            Continue For
                        End If
                        Select Case v.Name
                            Case "cbo_AccessLogRecord", "cbo_DoorSensorMode", "cbo_MultipleBadgeTimeZoneIndex_Type", "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type", "cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type", _
                                 "cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded", "cbo_RemoteGrantNeeded", "cbo_DualInterlockingChecking"
                                Continue For
                        End Select
                        Dim cbo As ComboBox = v
                        cbo.Items.Add(zoneText)
                    Next
                    ' Added once per row, after all combos got that row's text, which keeps the
                    ' index in Zonelst equal to the item index in each combo.
                    Zonelst.Add(CType(dr("TimeZoneID"), Int32))
                Next
            End Using
            ' In the fixed option lists, item position is the numeric value exchanged with the
            ' device. DisplayAsync sets SelectedIndex to the received value, and btn_Write_Click
            ' sends SelectedIndex. For example, a DoorSensorMode of 2 selects the third entry
            ' added here.
            Me.cbo_DoorSensorMode.Items.Add(Pub.Lang.GetString("Form_Door_DoorSensorMode_NA"))
            Me.cbo_DoorSensorMode.Items.Add(Pub.Lang.GetString("Form_Door_DoorSensorMode_Common"))
            Me.cbo_DoorSensorMode.Items.Add(Pub.Lang.GetString("Form_Door_DoorSensorMode_Route"))
            Me.cbo_AccessLogRecord.Items.Add(Pub.Lang.GetString("Form_Door_EntryLogRecordable_Ignore"))
            Me.cbo_AccessLogRecord.Items.Add(Pub.Lang.GetString("Form_Door_EntryLogRecordable_Record"))
            Me.cbo_AccessLogRecord.Items.Add(Pub.Lang.GetString("Form_Door_EntryLogRecordable_TA"))
            ' In the three multi-badge type combos, index 0 is the two-card entry and index 1 the
            ' three-card entry. That index travels as the second value of the matching DoorPara.
            Me.cbo_MultipleBadgeTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Two"))
            Me.cbo_MultipleBadgeTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Three"))
            Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Two"))
            Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Three"))
            Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Two"))
            Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Three"))

            ' Index 0 means no first card is needed and 1 means it is needed. It is sent as the
            ' second value of the LockReleaseTimeZoneIndex parameter.
            Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Items.Add(Pub.Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard_NotNeeded"))
            Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Items.Add(Pub.Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard_Needed"))

            Me.cbo_DualInterlockingChecking.Items.Add(Pub.Lang.GetString("Form_Door_DualInterLock_Disabled"))
            Me.cbo_DualInterlockingChecking.Items.Add(Pub.Lang.GetString("Form_Door_DualInterLock_Enabled"))

            Me.cbo_RemoteGrantNeeded.Items.Add(Pub.Lang.GetString("Form_Door_RemoteControlNeeded_Disabled"))
            Me.cbo_RemoteGrantNeeded.Items.Add(Pub.Lang.GetString("Form_Door_RemoteControlNeeded_Enabled"))

        Catch ex As Exception
            ' The error is only reported. The Load handler still goes on to Read, and any combos
            ' left unfilled will fail index lookups later.
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Sends a GetDoorSetting request and returns at once. Results come back through
    ''' HandleGetDataEntity, or CheckTimeOut runs after 8 seconds. With no channel, Write is
    ''' disabled and no request is sent.
    ''' </summary>
    Sub Read()
        Application.DoEvents()
        Dim ChannelID As String = String.Empty
        If Not Terminal.GetChannelID(ChannelID, _TerminalID) Then
            Me.btn_Write.Enabled = False
            MyBox.Show(Pub.Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, _
                       MessageBoxIcon.Information)
            Exit Sub
        End If
        Application.DoEvents()
        Dim req As New TaldaLia.Request.GetDoorSettingRequest(_TerminalID, _DoorNo)
        Dim Ea As New TaldaLia.Service.ExecuteArgz(ChannelID, req)
        ' Any request still pending is cancelled silently first, so its timer can't fire a stale
        ' time-out message.
        If Not IsNothing(CheckTimer) Then
            CheckTimeOut(Nothing)
        End If
        ' Removing before adding keeps exactly one subscription even after repeated reads;
        ' otherwise one reply would be handled twice.
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
        AddHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
        ' One-shot: due in 8000 ms, with an Infinite period. Passing Me as state makes obj
        ' non-Nothing, which tells CheckTimeOut to show the message. The timer exists before Send,
        ' so a fast reply finds it to dispose.
        CheckTimer = New System.Threading.Timer(AddressOf Me.CheckTimeOut, Me, 8000, System.Threading.Timeout.Infinite)
        Host.SendingQueue.Send(Ea)
    End Sub
    ''' <summary>
    ''' Runs the whole read cycle again, cancelling any request still pending.
    ''' </summary>
    Private Sub btn_Read_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Read()
    End Sub
    ''' <summary>
    ''' Called on the thread that raises the event. Replies of other command types are ignored and
    ''' leave the subscription in place. The first GetDoorSetting reply unhooks the handler, so only
    ''' one reply is shown per request.
    ''' </summary>
    Sub HandleGetDataEntity(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        Try
            If Ea.CommandType <> TaldaLia.Define.CommandType.GetDoorSetting Then
                Exit Sub
            End If
            RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
            If Me.IsHandleCreated Then
                ' Ea travels as the sender argument of DisplayAsync. Without a window handle,
                ' BeginInvoke can't be used, and the reply is dropped.
                Me.BeginInvoke(New EventHandler(AddressOf DisplayAsync), New Object() {Ea, EventArgs.Empty})
            End If
            ' Taking the timer atomically stops a time-out that fires at the same moment from
            ' showing its message, because CheckTimeOut then finds Nothing and exits.
            Dim pending As System.Threading.Timer = System.Threading.Interlocked.Exchange(CheckTimer, Nothing)
            If Not IsNothing(pending) Then
                pending.Dispose()
            End If
        Catch ex As Exception
            MyBox.Show(ex.ToString, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub
    ''' <summary>
    ''' Runs on the UI thread. On success, it copies every entity field into its control; otherwise
    ''' it shows the device's error message.
    ''' </summary>
    Sub DisplayAsync(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim arg As TaldaLia.Service.ExecuteArgz = CType(sender, TaldaLia.Service.ExecuteArgz)
            Dim ent As GetDoorSettingEntity = CType(arg.CallbackEntity, GetDoorSettingEntity)
            If arg.IsCompleted Then
                ' A zone field selects combo item i when it equals Zonelst(i). For example, with
                ' Zonelst {1, 5} and CardOnlyTimeZoneIndex = 5, cbo_CardOnlyTimeZoneIndex gets
                ' index 1. A value missing from Zonelst leaves that combo's earlier selection
                ' unchanged.
                For i As Integer = 0 To Zonelst.Count - 1
                    If (ent.FirstSpecifiedCardINTimeZoneIndex = Zonelst(i)) Then
                        Me.cbo_FirstSpecifiedCardINTimeZoneIndex.SelectedIndex = i
                    End If
                    If (ent.MultipleBadgeAndAdminPasswordTimeZoneIndex = Zonelst(i)) Then
                        Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If (ent.MultipleBadgeAndPersonalPasswordTimeZoneIndex = Zonelst(i)) Then
                        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If (ent.MultipleBadgeTimeZoneIndex = Zonelst(i)) Then
                        Me.cbo_MultipleBadgeTimeZoneIndex.SelectedIndex = i
                    End If
                    If (ent.CardAndAdminPasswordTimeZoneIndex = Zonelst(i)) Then
                        Me.cbo_CardAndAdminPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If (ent.AdminPasswordTimeZoneIndex = Zonelst(i)) Then
                        Me.cbo_AdminPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If (ent.CardAndPersonalPasswordTimeZoneIndex = Zonelst(i)) Then
                        Me.cbo_CardAndPersonalPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If (ent.CommonPasswordTimeZoneIndex = Zonelst(i)) Then
                        Me.cbo_CommonPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If (ent.CardOnlyTimeZoneIndex = Zonelst(i)) Then
                        Me.cbo_CardOnlyTimeZoneIndex.SelectedIndex = i
                    End If
                    If (ent.CardOrCommonPasswordTimeZoneIndex = Zonelst(i)) Then
                        Me.cbo_CardOrCommonPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If (ent.LockReleaseTimeZoneIndex = Zonelst(i)) Then
                        Me.cbo_LockReleaseTimeZoneIndex.SelectedIndex = i
                    End If
                    If (ent.ExitButtonTimeZoneIndex = Zonelst(i)) Then
                        Me.cbo_ExitButtonTimeZoneIndex.SelectedIndex = i
                    End If
                Next
                ' Raw values are used directly as indexes. A value outside the combo's item range
                ' throws, and the catch below then skips every later field.
                Me.cbo_MultipleBadgeTimeZoneIndex_Type.SelectedIndex = ent.MultipleBadgeTimeZoneIndex_DoubleTriple
                Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.SelectedIndex = ent.MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple
                Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type.SelectedIndex = ent.MultipleBadgeAndAdminPasswordTimeZoneIndex_DoubleTriple

                Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.SelectedIndex = ent.LockReleaseTimeZoneIndex_AfterFirstCardNeeded

                ' NumericUpDown.Value throws ArgumentOutOfRangeException when the value is outside
                ' the control's Minimum and Maximum. The catch stops the rest of the display.
                Me.nup_AntiPassBackINLevel.Value = ent.AntiPassBackINLevel
                Me.nup_AntiPassBackOutLevel.Value = ent.AntiPassBackOutLevel
                Me.cbo_DualInterlockingChecking.SelectedIndex = ent.DualInterlockingChecking
                Me.cbo_RemoteGrantNeeded.SelectedIndex = ent.RemoteGrantNeeded
                Me.nup_LockReleaseTime.Value = ent.LockReleaseTime
                Me.nup_DoorOpenDelayTime.Value = ent.DoorOpenDelayTime
                Me.cbo_AccessLogRecord.SelectedIndex = ent.AccessLogRecord
                Me.cbo_DoorSensorMode.SelectedIndex = ent.DoorSensorMode
                ' The device's StillOpenDelayTime is shown in nup_DoorRelayDelayTime, and
                ' btn_Write_Click sends it back from the same control.
                Me.nup_DoorRelayDelayTime.Value = ent.StillOpenDelayTime
            Else
                MyBox.Show(arg.ErrorMessage, "", MessageBoxButtons.OK, _
                           MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Called by the timer on a worker thread, and directly from Read and FormClosing. It unhooks
    ''' the reply handler, and shows the time-out message only when called by the timer.
    ''' </summary>
    Sub CheckTimeOut(ByVal obj As Object)
        ' Only the first caller gets the timer; a later or concurrent call gets Nothing and does
        ' nothing. This stops a reply and a time-out from both acting.
        Dim pending As System.Threading.Timer = System.Threading.Interlocked.Exchange(CheckTimer, Nothing)
        If pending Is Nothing Then
            Exit Sub
        End If
        ' After a time-out or cancel, a late reply no longer reaches HandleGetDataEntity.
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
        pending.Dispose()
        If obj IsNot Nothing Then
            MyBox.Show(Pub.Lang.GetString("Message_Request_TimeOut"), Me.Text, MessageBoxButtons.OK, _
                       MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Sends the form's current values as one DoorSettingRequest of nineteen DoorPara entries, each
    ''' holding a parameter type, a value and a second value. The request runs inside the executor
    ''' dialog, and the form closes once that dialog returns.
    ''' </summary>
    Private Sub btn_Write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Write.Click
        Try
            Dim ChannelID As String = String.Empty
            If Not Terminal.GetChannelID(ChannelID, _TerminalID) Then
                MyBox.Show(Pub.Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, _
                           MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim ParaLst As New List(Of DoorSettingRequest.DoorPara)
            ' Zone combos send the zone ID, not the item index. A combo with no selection has
            ' SelectedIndex -1, so Zonelst throws; the error is then shown and nothing is sent.
            ParaLst.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.FirstSpecifiedCardINTimeZoneIndex, Zonelst(Me.cbo_FirstSpecifiedCardINTimeZoneIndex.SelectedIndex), 0))
            ' For the multi-badge parameters, the second value carries the two/three-card index
            ' from the matching _Type combo.
            ParaLst.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.MultipleBadgeAndAdminPasswordTimeZoneIndex, Zonelst(Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex.SelectedIndex), cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type.SelectedIndex))
            ParaLst.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.MultipleBadgeAndPersonalPasswordTimeZoneIndex, Zonelst(Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.SelectedIndex), cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.SelectedIndex))
            ParaLst.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.MultipleBadgeTimeZoneIndex, Zonelst(Me.cbo_MultipleBadgeTimeZoneIndex.SelectedIndex), cbo_MultipleBadgeTimeZoneIndex_Type.SelectedIndex))
            ParaLst.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.CardAndAdminPasswordTimeZoneIndex, Zonelst(Me.cbo_CardAndAdminPasswordTimeZoneIndex.SelectedIndex), 0))
            ParaLst.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.AdminPasswordTimeZoneIndex, Zonelst(Me.cbo_AdminPasswordTimeZoneIndex.SelectedIndex), 0))
            ParaLst.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.CardAndPersonalPasswordTimeZoneIndex, Zonelst(Me.cbo_CardAndPersonalPasswordTimeZoneIndex.SelectedIndex), 0))
            ParaLst.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.CommonPasswordTimeZoneIndex, Zonelst(Me.cbo_CommonPasswordTimeZoneIndex.SelectedIndex), 0))
            ParaLst.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.CardOnlyTimeZoneIndex, Zonelst(Me.cbo_CardOnlyTimeZoneIndex.SelectedIndex), 0))
            ParaLst.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.CardOrCommonPasswordTimeZoneIndex, Zonelst(Me.cbo_CardOrCommonPasswordTimeZoneIndex.SelectedIndex), 0))
            ' The lock-release zone carries the first-card-needed index (0 or 1) as its second
            ' value.
            ParaLst.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.LockReleaseTimeZoneIndex, Zonelst(Me.cbo_LockReleaseTimeZoneIndex.SelectedIndex), Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.SelectedIndex))
            ParaLst.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.ExitButtonTimeZoneIndex, Zonelst(Me.cbo_ExitButtonTimeZoneIndex.SelectedIndex), 0))
            ' Anti-passback IN and OUT levels share one parameter, as its first and second values.
            ParaLst.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.AntipassBackLevel, Convert.ToInt32(Me.nup_AntiPassBackINLevel.Value), Convert.ToInt32(Me.nup_AntiPassBackOutLevel.Value)))
            ParaLst.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.DualInterlockingChecking, Me.cbo_DualInterlockingChecking.SelectedIndex, 0))
            ParaLst.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.RemoteGrantNeeded, Me.cbo_RemoteGrantNeeded.SelectedIndex, 0))
            ParaLst.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.LockReleaseTime, Convert.ToInt32(Me.nup_LockReleaseTime.Value), 0))
            ParaLst.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.DoorOpenDelayTime, Convert.ToInt32(Me.nup_DoorOpenDelayTime.Value), 0))
            ParaLst.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.AccessLogRecord, Me.cbo_AccessLogRecord.SelectedIndex, 0))
            ParaLst.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.DoorSensorMode, Me.cbo_DoorSensorMode.SelectedIndex, 0))
            ParaLst.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.StillOpenDelayTime, Convert.ToInt32(Me.nup_DoorRelayDelayTime.Value), 0))
            Dim req As New DoorSettingRequest(_TerminalID, _DoorNo, ParaLst)
            Dim Ea As New TaldaLia.Service.ExecuteArgz(ChannelID, req)
            Dim EaLst As New System.Collections.Generic.List(Of TaldaLia.Service.ExecuteArgz)
            EaLst.Add(Ea)
            ' The executor takes a list of requests; here it holds exactly one. ShowDialog blocks
            ' until that dialog closes, then this form closes.
            Dim frm As Form = Executor.CreateForm(EaLst, Nothing, "")
            frm.ShowDialog()
            Me.Close()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Takes every caption from Pub.Lang so the form follows the current language. The constructor
    ''' calls it before the option lists are filled.
    ''' </summary>
    Sub SetLang()
        Me.Text = Pub.Lang.GetString("Form_Door_DoorConfigure")
        Me.lbl_FirstCardIn_TZ.Text = Pub.Lang.GetString("Form_Door_FirstCardIn_TimeZone")
        Me.lbl_MultiCardAndAdminPassword_TZ.Text = Pub.Lang.GetString("Form_Door_MultiCardAndAdminPassword_TimeZone")
        Me.lbl_MultiCardAndPersonalPassword_TZ.Text = Pub.Lang.GetString("Form_Door_MultiCardAndPersonalPassword_TimeZone")
        Me.lbl_MultiCard_TZ.Text = Pub.Lang.GetString("Form_Door_MultiCard_TimeZone")
        Me.lbl_CardAndAdminPassword_TZ.Text = Pub.Lang.GetString("Form_Door_CardAndAdminPassword_TimeZone")

        Me.lbl_AdminPassword_TZ.Text = Pub.Lang.GetString("Form_Door_AdminPassword_TimeZone")


        Me.lbl_CardAndPersonalPassword_TZ.Text = Pub.Lang.GetString("Form_Door_CardAndPersonalPassword_TimeZone")
        Me.lbl_Password_TZ.Text = Pub.Lang.GetString("Form_Door_Password_TimeZone")
        Me.lbl_Card_TZ.Text = Pub.Lang.GetString("Form_Door_Card_TimeZone")
        Me.lbl_CardOrPassword_TZ.Text = Pub.Lang.GetString("Form_Door_CardOrPassword_TimeZone")
        Me.lbl_LockRelease_TZ.Text = Pub.Lang.GetString("Form_Door_LockRelease_TimeZone")
        Me.lbl_LockRelease_TZ_FirstCard.Text = Pub.Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard")
        Me.lbl_ExitButton_TZ.Text = Pub.Lang.GetString("Form_Door_ExitButton_TimeZone")
        Me.lbl_AntiPassBack_Level.Text = Pub.Lang.GetString("Form_Door_AntiPassBack_Level")
        Me.lbl_AntiPassBack_Level_In.Text = Pub.Lang.GetString("Form_Door_AntiPassBack_Level_In")
        Me.lbl_AntiPassBack_Level_Out.Text = Pub.Lang.GetString("Form_Door_AntiPassBack_Level_Out")
        Me.lbl_DualInterLock.Text = Pub.Lang.GetString("Form_Door_DualInterLock")
        Me.lbl_RemoteControlNeeded.Text = Pub.Lang.GetString("Form_Door_RemoteControlNeeded")
        Me.lbl_DoorCloseDelayTime.Text = Pub.Lang.GetString("Form_Door_DoorOpenDelayTime")
        Me.lbl_DoorCloseDelayTime_Unit.Text = Pub.Lang.GetString("DateTime_Second")
        Me.lbl_DoorOpenDelayTime.Text = Pub.Lang.GetString("Form_Door_DoorCloseDelayTime")
        Me.lbl_DoorOpenDelayTime_Unit.Text = Pub.Lang.GetString("DateTime_Second")
        Me.lbl_EntryLogRecordable.Text = Pub.Lang.GetString("Form_Door_EntryLogRecordable")
        Me.lbl_DoorSensorMode.Text = Pub.Lang.GetString("Form_Door_DoorSensorMode")
        ' Reuses the seconds unit text already fetched for the other delay fields.
        Me.lblSec2.Text = Me.lbl_DoorCloseDelayTime_Unit.Text
        Me.lbl_DoorRelayDelayTime.Text = Pub.Lang.GetString("Form_Door_StillOpenDelayTime")

        ' The write button is shown as OK, because confirming the dialog is what sends the
        ' settings.
        Me.btn_Write.Text = Pub.Lang.GetString("Form_Button_OK")
        Me.btn_Cancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
    End Sub
End Class
