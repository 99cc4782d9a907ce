' Lets a user read and change one door's entry settings on a terminal. The constructor stores the
' terminal, the door and the model and sets the labels. Load then fills the combos from the
' time-zone table and calls Read, which sends a get-settings request, subscribes to the shared
' data-arrival event and starts an 8-second one-shot timer. HandleGetDataEntity or CheckTimeOut,
' whichever runs first, takes CheckTimer through Interlocked.Exchange, unsubscribes and disposes
' it; a reply is passed to DisplayAsync on the UI thread. Clicking Write converts the selections
' back into parameters and runs them through the Executor dialog.
Imports System.Collections.Generic
Imports System.Threading
Imports TaldaLia.Entity
Imports TaldaLia.Request
Imports TaldaLia.Service
Imports Lorrilor.LorrilorDefine
Imports Pub


Public Class frm_Door_EntrySettingB

    ''' <summary>
    ''' Both are sent with every request; the door number goes through CByte, so a value outside
    ''' 0..255 makes CByte throw.
    ''' </summary>
    Private _TerminalID As Integer = 0
    Private _DoorNo As Integer = 0
    ''' <summary>
    ''' Time-zone IDs in the same order as the items added to every time-zone combo, so combo
    ''' position i stands for ID Zonelst(i). For example, rows with IDs 1, 5 and 9 give "[5]:name"
    ''' at position 1, and a device value of 5 selects position 1.
    ''' </summary>
    Private Zonelst As New List(Of Integer)
    ''' <summary>
    ''' A value other than Nothing means a read is pending. The timer thread, the event thread and
    ''' the UI thread all take it only through Interlocked.Exchange, so exactly one of them disposes
    ''' it.
    ''' </summary>
    Private CheckTimer As Timer
    Private _ModelType As ModelType = ModelType.BF830W

    Public Sub New(ByVal TerminalID As Integer, ByVal DoorNo As Integer, ByVal ModelType As LorrilorDefine.ModelType)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' _ModelType must be set before SetLang, which picks the label texts from it.
        _ModelType = ModelType
        _TerminalID = TerminalID
        _DoorNo = DoorNo
        Globals.Formator.FormatForm(Me)
        SetLang()
        ' For BioSense the relay combo is hidden, which also keeps DoorRelayEnergized out of the
        ' write. Panel1 is shown, but the relay combo's selection handler can change that later
        ' when a read sets its index.
        Select Case ModelType
            Case LorrilorDefine.ModelType.BioSense
                Me.lbl_DoorRelayEnergied.Visible = False
                Me.cbo_DoorRelayEnergied.Visible = False
                Me.Panel1.Visible = True
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Cancels a pending read without a message. This removes the form's handler from the shared
    ''' event so that a late reply is not delivered to a closed form. Errors are swallowed so that
    ''' closing goes on.
    ''' </summary>
    Private Sub frm_Door_EntrySetting_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Not IsNothing(CheckTimer) Then CheckTimeOut(Nothing)
        Catch exp As Exception

        End Try
    End Sub

    ''' <summary>
    ''' ini must fill the combos and Zonelst before Read, because DisplayAsync selects by position.
    ''' Show makes the form visible before any message box that Read may raise.
    ''' </summary>
    Private Sub frm_Door_EntrySetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ini()
        Me.Show()
        Read()
    End Sub

    ''' <summary>
    ''' Builds "[ID]:Name" for each time-zone row and adds it to each ComboBox in Me.Controls except
    ''' the fixed-choice combos listed below. Only direct children of the form are searched, so
    ''' combos inside a panel get no zones.
    ''' </summary>
    Public Sub ini()
        Try
            Application.DoEvents()
            Using tmpdb As DataTable = DBStore.LoadTimeZone("")
                For Each row As DataRow In tmpdb.Rows
                    Dim strItem As String = "[" & row("TimeZoneID") & "]:" & row("Name")
                    For Each ctrl As Control In Me.Controls
                        ' The type name must match "ComboBox" exactly, so derived combo types are
                        ' skipped. The GoTo jumps to the next control.
                        If Not ctrl.GetType().Name = "ComboBox" Then GoTo NEXT_ITEM
                        Select Case ctrl.Name
                            Case "cbo_AccessLogRecord", "cbo_DoorSensorMode", _
                            "cbo_MultipleBadgeTimeZoneIndex_Type", _
                            "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type", _
                            "cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type", _
                            "cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded", _
                            "cbo_RemoteGrantNeeded", "cbo_DualInterlockingChecking", _
                            "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out", _
                            "cbo_MultipleBadgeTimeZoneIndex_Type_Out", _
                            "cbo_DoorRelayEnergied"
                                GoTo NEXT_ITEM
                        End Select

                        Dim tmpCtrl As ComboBox = CType(ctrl, ComboBox)
                        tmpCtrl.Items.Add(strItem)
NEXT_ITEM:
                    Next
                    ' This is added once per row, outside the control loop, so its positions match
                    ' the item positions in every zone combo.
                    Zonelst.Add(CInt(row("TimeZoneID")))
                Next
            End Using
            ' In these fixed lists the position itself is the value read from and written to the
            ' device, e.g. AccessLogRecord 0 Ignore, 1 Record, 2 TA.
            cbo_DoorSensorMode.Items.Add(Lang.GetString("Form_Door_DoorSensorMode_NA"))
            cbo_DoorSensorMode.Items.Add(Lang.GetString("Form_Door_DoorSensorMode_Common"))
            cbo_AccessLogRecord.Items.Add(Lang.GetString("Form_Door_EntryLogRecordable_Ignore"))
            cbo_AccessLogRecord.Items.Add(Lang.GetString("Form_Door_EntryLogRecordable_Record"))
            cbo_AccessLogRecord.Items.Add(Lang.GetString("Form_Door_EntryLogRecordable_TA"))
            cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Items.Add(Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard_NotNeeded"))
            cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Items.Add(Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard_Needed"))
            ' Position 2 ("2 Relay") is the one that makes the selection handler show Panel1.
            cbo_DoorRelayEnergied.Items.Add("None")
            cbo_DoorRelayEnergied.Items.Add("1 Relay")
            cbo_DoorRelayEnergied.Items.Add("2 Relay")

        Catch exp As Exception
            MyBox.Show(exp.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Public Sub Read()
        Application.DoEvents()
        Dim Channel As String = String.Empty
        ' Write is disabled here because it needs the same channel and would fail too.
        If Not Terminal.GetChannelID(Channel, _TerminalID) Then
            btn_Write.Enabled = False
            MyBox.Show(Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If
        Dim Request As New TaldaLia.Request.GetDoorSettingForBFRequest(_TerminalID, CByte(_DoorNo))
        Dim Ea As New ExecuteArgz(Channel, Request)
        ' Any earlier pending read is cancelled silently before the timer is replaced.
        If Not IsNothing(CheckTimer) Then CheckTimeOut(Nothing)

        ' Removing the handler before adding it keeps exactly one subscription if Read runs more
        ' than once; removing a handler that is not subscribed does nothing.
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
        AddHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
        ' The state is Me, so when the timer fires CheckTimeOut gets a value and shows the
        ' time-out. Infinite as the period makes the timer fire once. The timer is created before
        ' Send so that a fast reply finds it and disposes it.
        CheckTimer = New Timer(AddressOf CheckTimeOut, Me, 8000, Timeout.Infinite)

        Host.SendingQueue.Send(Ea)


    End Sub


    ''' <summary>
    ''' The event is shared by all entity arrivals, so only the door-setting command type is taken;
    ''' any arrival of that type is accepted, whatever its terminal or door. It may run off the UI
    ''' thread, so display work is queued with BeginInvoke.
    ''' </summary>
    Public Sub HandleGetDataEntity(ByVal Ea As ExecuteArgz)
        Try
            If Ea.CommandType <> TaldaLia.Define.CommandType.GetDoorSettingForBF Then Exit Sub
            RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
            ' With no window handle the form is gone or not yet created, and the result is
            ' dropped.
            If IsHandleCreated Then
                Me.BeginInvoke(New EventHandler(AddressOf DisplayAsync), New Object() {Ea, EventArgs.Empty})
            End If
            ' If CheckTimeOut has already taken the timer, this gets Nothing and skips the
            ' dispose.
            Dim tmpTimer As Timer = Interlocked.Exchange(CheckTimer, Nothing)
            If Not IsNothing(tmpTimer) Then
                tmpTimer.Dispose()
            End If
        Catch exp As Exception
            MyBox.Show(exp.ToString, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub DisplayAsync(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' BeginInvoke passed the ExecuteArgz as the sender argument.
            Dim Ea As ExecuteArgz = CType(sender, ExecuteArgz)
            Dim ent As GetDoorSettingForBFEntity = CType(Ea.CallbackEntity, GetDoorSettingForBFEntity)
            If Ea.IsCompleted Then
                ' Each device zone ID is found by a linear search in Zonelst, and the combo is set
                ' to that position, for both In and Out. With Zonelst {1, 5, 9} and
                ' CardOnlyTimeZoneIndex 9, position 2 is selected. An ID that is not in the list
                ' leaves that combo unchanged.
                For i As Integer = 0 To Zonelst.Count - 1
                    If ent.CardAndPersonalPasswordTimeZoneIndex = Zonelst(i) Then
                        cbo_CardAndPersonalPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If ent.CommonPasswordTimeZoneIndex = Zonelst(i) Then
                        cbo_CommonPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If ent.CardOnlyTimeZoneIndex = Zonelst(i) Then
                        cbo_CardOnlyTimeZoneIndex.SelectedIndex = i
                    End If
                    If ent.CardOrCommonPasswordTimeZoneIndex = Zonelst(i) Then
                        cbo_CardOrCommonPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If ent.LockReleaseTimeZoneIndex = Zonelst(i) Then
                        cbo_LockReleaseTimeZoneIndex.SelectedIndex = i
                    End If
                    If ent.ExitButtonTimeZoneIndex = Zonelst(i) Then
                        cbo_ExitButtonTimeZoneIndex.SelectedIndex = i
                    End If

                    If ent.CardAndPersonalPasswordTimeZoneIndex_Out = Zonelst(i) Then
                        cbo_CardAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex = i
                    End If
                    If ent.CommonPasswordTimeZoneIndex_Out = Zonelst(i) Then
                        cbo_CommonPasswordTimeZoneIndex_Out.SelectedIndex = i
                    End If
                    If ent.CardOnlyTimeZoneIndex_Out = Zonelst(i) Then
                        cbo_CardOnlyTimeZoneIndex_Out.SelectedIndex = i
                    End If
                    If ent.CardOrCommonPasswordTimeZoneIndex_Out = Zonelst(i) Then
                        cbo_CardOrCommonPasswordTimeZoneIndex_Out.SelectedIndex = i
                    End If

                Next
                ' Every value from here on is an index or a number checked by its control. A value
                ' outside a combo's item count, or outside a NumericUpDown's Minimum–Maximum,
                ' is not applied and that control keeps its setting; the later fields are still
                ' set, for example after a LockReleaseTime of 0 against Minimum 1.
                SetComboIndex(cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded, ent.LockReleaseTimeZoneIndex_AfterFirstCardNeeded)
                SetNumericValue(nup_AntiPassBackINLevel, ent.AntiPassBackINLevel)
                SetNumericValue(nup_AntiPassBackOutLevel, ent.AntiPassBackOutLevel)
                SetNumericValue(nup_LockReleaseTime, ent.LockReleaseTime)
                SetNumericValue(nup_DoorOpenDelayTime, ent.DoorOpenDelayTime)
                SetComboIndex(cbo_AccessLogRecord, ent.AccessLogRecord)
                SetComboIndex(cbo_DoorSensorMode, ent.DoorSensorMode)

                ' The device's StillOpenDelayTime is shown in and written from
                ' nup_DoorRelayDelayTime.
                SetNumericValue(nup_DoorRelayDelayTime, ent.StillOpenDelayTime)
                ' Setting this index raises SelectedIndexChanged, so the value read decides
                ' whether Panel1 is visible.
                SetComboIndex(cbo_DoorRelayEnergied, ent.DoorRelayEnergized)

                SetNumericValue(nup_LockReleaseTime_Out, ent.LockReleaseTime_Out)
                SetNumericValue(nup_DoorOpenDelayTime_Out, ent.DoorOpenDelayTime_Out)

            Else
                ' On failure no control is filled, and the device's error text is shown.
                MyBox.Show(Ea.ErrorMessage, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch exp As Exception
            MyBox.Show(exp.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' -1 is accepted and clears the selection. With three items, index 2 is applied and index 3 is
    ''' ignored.
    ''' </summary>
    Private Shared Sub SetComboIndex(ByVal cbo As ComboBox, ByVal index As Integer)
        If index >= -1 AndAlso index < cbo.Items.Count Then cbo.SelectedIndex = index
    End Sub

    ''' <summary>
    ''' The range check avoids the exception that NumericUpDown.Value throws outside
    ''' Minimum..Maximum.
    ''' </summary>
    Private Shared Sub SetNumericValue(ByVal nup As NumericUpDown, ByVal value As Decimal)
        If value >= nup.Minimum AndAlso value <= nup.Maximum Then nup.Value = value
    End Sub

    ''' <summary>
    ''' This is the timer callback, and it is also called directly from Read and FormClosing when a
    ''' request is pending. Only the timer shows the time-out message.
    ''' </summary>
    Public Sub CheckTimeOut(ByVal obj As [Object])
        ' Taking the timer atomically makes this the single cleanup; Nothing means a reply or an
        ' earlier call already did it.
        Dim tmpTimer As Timer = Interlocked.Exchange(CheckTimer, Nothing)
        If IsNothing(tmpTimer) Then Exit Sub
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
        tmpTimer.Dispose()
        If obj Is Nothing Then Exit Sub
        ' When the timer fires, this runs on a thread-pool thread, not the UI thread.
        MyBox.Show(Lang.GetString("Message_Request_TimeOut"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub


    Private Sub btn_Write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Write.Click
        Try
            Dim Channel As String = String.Empty
            If Not Terminal.GetChannelID(Channel, _TerminalID) Then
                MyBox.Show(Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If
            Dim ParasList As New List(Of DoorSettingForBFRequest.DoorPara)
            ' Each zone combo's position is turned back into a zone ID (position 2 of {1, 5, 9}
            ' sends 9). A combo with no selection (-1) makes Zonelst.Item throw; the Catch shows
            ' it and nothing is sent.
            ParasList.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.CardAndPersonalPasswordTimeZoneIndex, Zonelst.Item(cbo_CardAndPersonalPasswordTimeZoneIndex.SelectedIndex), 0, Zonelst.Item(cbo_CardAndPersonalPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            ParasList.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.CommonPasswordTimeZoneIndex, Zonelst.Item(cbo_CommonPasswordTimeZoneIndex.SelectedIndex), 0, Zonelst.Item(cbo_CommonPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            ParasList.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.CardOnlyTimeZoneIndex, Zonelst.Item(cbo_CardOnlyTimeZoneIndex.SelectedIndex), 0, Zonelst.Item(cbo_CardOnlyTimeZoneIndex_Out.SelectedIndex), 0))
            ParasList.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.CardOrCommonPasswordTimeZoneIndex, Zonelst.Item(cbo_CardOrCommonPasswordTimeZoneIndex.SelectedIndex), 0, Zonelst.Item(cbo_CardOrCommonPasswordTimeZoneIndex_Out.SelectedIndex), 0))
            ' The first-card choice travels as the second value of the lock-release parameter: 0
            ' not needed, 1 needed, in the item order ini adds them.
            ParasList.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.LockReleaseTimeZoneIndex, Zonelst.Item(cbo_LockReleaseTimeZoneIndex.SelectedIndex), cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.SelectedIndex))
            ParasList.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.ExitButtonTimeZoneIndex, Zonelst.Item(cbo_ExitButtonTimeZoneIndex.SelectedIndex), 0))
            ' The in and out anti-passback levels share one parameter.
            ParasList.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.AntiPassBackLevel, CInt(nup_AntiPassBackINLevel.Value), CInt(nup_AntiPassBackOutLevel.Value)))
            ParasList.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.LockReleaseTime, CInt(nup_LockReleaseTime.Value), 0))
            ParasList.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.DoorOpenDelayTime, CInt(nup_DoorOpenDelayTime.Value), 0))
            ' The fixed-choice combos send their position unchanged.
            ParasList.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.AccessLogRecord, cbo_AccessLogRecord.SelectedIndex, 0))
            ParasList.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.DoorSensorMode, cbo_DoorSensorMode.SelectedIndex, 0))

            ParasList.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.StillOpenDelayTime, CInt(Me.nup_DoorRelayDelayTime.Value), 0))
            ' Visibility decides whether the relay setting is sent; the constructor hides the
            ' combo for BioSense.
            If cbo_DoorRelayEnergied.Visible Then
                ParasList.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.DoorRelayEnergized, cbo_DoorRelayEnergied.SelectedIndex, 0))
            End If
            ParasList.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.LockReleaseTime_Out, CInt(Me.nup_LockReleaseTime_Out.Value), 0))
            ParasList.Add(New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.DoorOpenDelayTime_Out, CInt(Me.nup_DoorOpenDelayTime_Out.Value), 0))

            Dim Request As New TaldaLia.Request.DoorSettingForBFRequest(_TerminalID, CByte(_DoorNo), ParasList)
            Dim Ea As New ExecuteArgz(Channel, Request)
            Dim RequestList As New List(Of ExecuteArgz)
            RequestList.Add(Ea)
            ' The single request runs inside the dialog from Executor. The form closes after the
            ' dialog returns, whatever the result.
            Dim taskbar As Form = Executor.CreateForm(RequestList, Nothing, "")
            taskbar.ShowDialog()
            Me.Close()
        Catch exp As Exception
            MyBox.Show(exp.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub SetLang()
        Me.Text = Lang.GetString("Form_Door_DoorConfigure")
        Select Case _ModelType
            Case LorrilorDefine.ModelType.BioSense
                ' For BioSense the password levels read as fingerprint levels; the L1–L4 prefixes
                ' are the same for all models.
                lbl_CardAndPersonalPassword_TZ.Text = "L4 " & Lang.GetString("Form_Door_CardAndFingerprint_TimeZone")
                lbl_Password_TZ.Text = "L3 " & Lang.GetString("Form_Door_Fingerprint_TimeZone")
                lbl_Card_TZ.Text = "L2 " & Lang.GetString("Form_Door_Card_TimeZone")
                lbl_CardOrPassword_TZ.Text = "L1 " & Lang.GetString("Form_Door_CardOrFingerprint_TimeZone")
            Case Else
                lbl_CardAndPersonalPassword_TZ.Text = "L4 " & Lang.GetString("Form_Door_CardAndPersonalPassword_TimeZone")
                lbl_Password_TZ.Text = "L3 " & Lang.GetString("Form_Door_Password_TimeZone")
                lbl_Card_TZ.Text = "L2 " & Lang.GetString("Form_Door_Card_TimeZone")
                lbl_CardOrPassword_TZ.Text = "L1 " & Lang.GetString("Form_Door_CardOrPassword_TimeZone")
        End Select
        lbl_LockRelease_TZ.Text = Lang.GetString("Form_Door_LockRelease_TimeZone")
        lbl_LockRelease_TZ_FirstCard.Text = Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard")
        lbl_ExitButton_TZ.Text = Lang.GetString("Form_Door_ExitButton_TimeZone")
        lbl_AntiPassBack_Level.Text = Lang.GetString("Form_Door_AntiPassBack_Level")
        lbl_AntiPassBack_Level_In.Text = Lang.GetString("Form_Door_AntiPassBack_Level_In")
        lbl_AntiPassBack_Level_Out.Text = Lang.GetString("Form_Door_AntiPassBack_Level_Out")
        lbl_LockReleaseTime.Text = Lang.GetString("Form_Door_DoorOpenDelayTime")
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

        ' This copies the seconds text, so it must run after lbl_DoorCloseDelayTime_Unit is set.
        lblSec2.Text = lbl_DoorCloseDelayTime_Unit.Text
        lbl_DoorRelayDelayTime.Text = Lang.GetString("Form_Door_StillOpenDelayTime")
        btn_Write.Text = Lang.GetString("Form_Button_OK")
        btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")

    End Sub

    ''' <summary>
    ''' This also fires when DisplayAsync sets the index, so Panel1 follows the value read and can
    ''' override the constructor's setting. Any index other than 2, -1 included, hides it.
    ''' </summary>
    Private Sub cbo_DoorRelayEnergied_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_DoorRelayEnergied.SelectedIndexChanged
        If cbo_DoorRelayEnergied.SelectedIndex = 2 Then
            Panel1.Visible = True
        Else
            Panel1.Visible = False
        End If

    End Sub
End Class
