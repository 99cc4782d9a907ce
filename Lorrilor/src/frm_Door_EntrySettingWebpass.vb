' A Windows form that reads one door's settings from an access terminal, shows them and writes
' edited values back. Load fills the combo lists from the time-zone table into Zonelst, then Read
' sends a get-door-setting request and starts an eight-second timer. Either HandleGetDataEntity,
' which marshals the reply to DisplayAsync on the UI thread, or CheckTimeOut ends that request.
' The two paths share CheckTimer and the event subscription, and Interlocked.Exchange lets only
' the first of them clean up. btn_Write_Click maps the selections back through Zonelst into a
' door-setting request.
Imports TaldaLia
Imports Pub

Public Class frm_Door_EntrySettingWebpass
    Private _TerminalID As Integer = 0
    Private _DoorNo As Integer = 0
    ''' <summary>
    ''' Holds TimeZoneID values in the same order as the items of every time-zone combo, so a combo
    ''' index and a Zonelst index name the same zone.
    ''' </summary>
    Private Zonelst As New List(Of Integer)
    ''' <summary>
    ''' Non-null only while a read request is pending; whoever swaps it to Nothing first owns the
    ''' cleanup.
    ''' </summary>
    Private CheckTimer As System.Threading.Timer

    Public Sub New(ByVal TerminalID As Integer, ByVal DoorNo As Integer)
        InitializeComponent()
        _TerminalID = TerminalID
        _DoorNo = DoorNo
        ' Formatting and language text are applied here, before Load fills the combos.
        Formator.FormatForm(Me)
        SetLang()

    End Sub

    ''' <summary>
    ''' Ends a pending request with no message, so a late reply or timeout does not post to a closed
    ''' form.
    ''' </summary>
    Private Sub frm_Door_EntrySetting_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Not CheckTimer Is Nothing Then
                CheckTimeOut(Nothing)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frm_Door_EntrySetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call ini()
        ' The form is shown before Read, so it is already visible during the wait or under any
        ' not-connected message.
        Me.Show()
        Call Read()

    End Sub

    Sub ini()
        Try
            Application.DoEvents()
            Dim dt As DataTable = DBStore.LoadTimeZone("")
            Try
                For Each row As DataRow In dt.Rows
                    Dim str As String = "[" & row("TimeZoneID") & "]:" & (row("Name"))

                    ' Every ComboBox not named in the Case below gets this zone's text, so all
                    ' time-zone combos share one item order. For example, rows with IDs 1, 5, 9
                    ' give items 0, 1, 2, and Zonelst becomes {1, 5, 9}.
                    For Each ctl As Control In Me.Controls
                        If ctl.GetType.Name <> "ComboBox" Then
                            Continue For
                        End If
                        Select Case ctl.Name
                            Case "cbo_AccessLogRecord", "cbo_DoorSensorMode", "cbo_MultipleBadgeTimeZoneIndex_Type", "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type", "cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type", "cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded", "cbo_RemoteGrantNeeded", "cbo_DualInterlockingChecking"
                            Case Else
                                Dim cb As ComboBox = CType(ctl, ComboBox)
                                cb.Items.Add(str)
                        End Select
                    Next
                    Zonelst.Add(row("TimeZoneID"))
                Next
            Finally
                ' The table is disposed even if filling the combos throws; that error still
                ' reaches the outer Catch.
                If Not dt Is Nothing Then dt.Dispose()
            End Try

            ' These combos are filled after the zone loop, so their item indexes are the raw
            ' values sent to and read from the terminal: 0 and 1 here, 0 to 2 for the access log.
            Me.cbo_DoorSensorMode.Items.Add(Lang.GetString("Form_Door_DoorSensorMode_NA"))
            Me.cbo_DoorSensorMode.Items.Add(Lang.GetString("Form_Door_DoorSensorMode_Common"))

            Me.cbo_AccessLogRecord.Items.Add(Lang.GetString("Form_Door_EntryLogRecordable_Ignore"))
            Me.cbo_AccessLogRecord.Items.Add(Lang.GetString("Form_Door_EntryLogRecordable_Record"))
            Me.cbo_AccessLogRecord.Items.Add(Lang.GetString("Form_Door_EntryLogRecordable_TA"))

            ' Index 0 means not needed and 1 means needed, as written with LockReleaseTimeZoneIndex.
            Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Items.Add(Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard_NotNeeded"))
            Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Items.Add(Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard_Needed"))
        Catch ex As Exception
            myBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Sub Read()
        Application.DoEvents()

        Dim chnlID As String = String.Empty

        If Not Terminal.GetChannelID(chnlID, _TerminalID) Then
            btn_Write.Enabled = False
            myBox.Show(Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' CByte throws OverflowException if the door number is above 255.
        Dim ce As New Request.GetDoorSettingRequest(_TerminalID, CByte(_DoorNo))
        Dim exz As New Service.ExecuteArgz(chnlID, ce)
        ' Ends any earlier pending request first.
        If Not IsNothing(CheckTimer) Then CheckTimeOut(Nothing)
        ' Removing before adding leaves one subscription even when Read runs again.
        RemoveHandler Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
        AddHandler Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
        ' The timer fires once, after 8000 ms, with Me as its state. That non-null state is what
        ' makes CheckTimeOut show the timeout message.
        CheckTimer = New System.Threading.Timer(AddressOf CheckTimeOut, Me, 1000 * 8, System.Threading.Timeout.Infinite)
        Host.SendingQueue.Send(exz)
    End Sub

    Private Sub btn_Read_Click(sender As System.Object, e As System.EventArgs)
        Read()
    End Sub

    Sub HandleGetDataEntity(ByVal Ea As Service.ExecuteArgz)
        Try
            ' Replies to other commands reach this handler too, and are ignored while it keeps
            ' waiting.
            If Not Ea.CommandType = Define.CommandType.GetDoorSetting Then
                Exit Sub
            End If
            ' Unsubscribing at the first matching reply means a later reply cannot fill the form
            ' twice.
            RemoveHandler Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
            If Me.IsHandleCreated Then
                ' The event may arrive off the UI thread, so the reply goes to DisplayAsync
                ' through BeginInvoke, passed as the sender.
                Me.BeginInvoke(New System.EventHandler(AddressOf Me.DisplayAsync), New Object() {Ea, EventArgs.Empty})
            End If
            ' Taking the timer here stops the timeout from reporting a request that was already
            ' answered. If the timeout won the race, t is Nothing.
            Dim t As System.Threading.Timer = System.Threading.Interlocked.Exchange(CheckTimer, Nothing)
            If Not IsNothing(t) Then
                t.Dispose()
            End If
        Catch ex As Exception
            myBox.Show(ex.ToString, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. A failed reply shows the terminal's error message and leaves the
    ''' controls unchanged.
    ''' </summary>
    Sub DisplayAsync(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim Ea As Service.ExecuteArgz = CType(sender, Service.ExecuteArgz)
            Dim Entity As Entity.GetDoorSettingEntity = Ea.CallbackEntity
            If Ea.IsCompleted = True Then

                ' Each time-zone value is matched by ID against Zonelst. With Zonelst {1, 5, 9}
                ' and CardOnlyTimeZoneIndex 5, the card-only combo selects index 1. A value not in
                ' the table leaves that combo's selection unchanged.
                For j As Integer = 0 To Zonelst.Count - 1
                    If Entity.CardAndPersonalPasswordTimeZoneIndex = Zonelst(j) Then
                        Me.cbo_CardAndPersonalPasswordTimeZoneIndex.SelectedIndex = j
                    End If
                    If Entity.CommonPasswordTimeZoneIndex = Zonelst(j) Then
                        Me.cbo_CommonPasswordTimeZoneIndex.SelectedIndex = j
                    End If
                    If Entity.CardOnlyTimeZoneIndex = Zonelst(j) Then
                        Me.cbo_CardOnlyTimeZoneIndex.SelectedIndex = j
                    End If
                    If Entity.CardOrCommonPasswordTimeZoneIndex = Zonelst(j) Then
                        Me.cbo_CardOrCommonPasswordTimeZoneIndex.SelectedIndex = j
                    End If
                    If Entity.LockReleaseTimeZoneIndex = Zonelst(j) Then
                        Me.cbo_LockReleaseTimeZoneIndex.SelectedIndex = j
                    End If
                    If Entity.ExitButtonTimeZoneIndex = Zonelst(j) Then
                        Me.cbo_ExitButtonTimeZoneIndex.SelectedIndex = j
                    End If
                Next
                ' These values become combo indexes or NumericUpDown values directly. A value out
                ' of range throws, the Catch shows it, and the controls after it stay unfilled.
                Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.SelectedIndex = Entity.LockReleaseTimeZoneIndex_AfterFirstCardNeeded
                Me.nup_AntiPassBackINLevel.Value = Entity.AntiPassBackINLevel
                Me.nup_AntiPassBackOutLevel.Value = Entity.AntiPassBackOutLevel
                Me.nup_LockReleaseTime.Value = Entity.LockReleaseTime
                Me.nup_DoorOpenDelayTime.Value = Entity.DoorOpenDelayTime
                Me.cbo_AccessLogRecord.SelectedIndex = Entity.AccessLogRecord
                Me.cbo_DoorSensorMode.SelectedIndex = Entity.DoorSensorMode
                Me.nup_DoorRelayDelayTime.Value = Entity.StillOpenDelayTime
            Else
                myBox.Show(Ea.ErrorMessage, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            myBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Called with Nothing from Read or FormClosing to cancel quietly, and with the form as state
    ''' when the timer fires.
    ''' </summary>
    Sub CheckTimeOut(ByVal obj As Object)
        Dim t As System.Threading.Timer = System.Threading.Interlocked.Exchange(CheckTimer, Nothing)
        If t Is Nothing Then Exit Sub
        ' The handler is removed whenever this path wins, so a late reply is not handled after a
        ' timeout or a cancel.
        RemoveHandler Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
        t.Dispose()
        If obj Is Nothing Then Exit Sub
        ' A timer callback runs on a thread-pool thread, so the message is posted to the UI
        ' thread. If the form's handle is gone, BeginInvoke throws InvalidOperationException, and
        ' that is swallowed.
        If Me.InvokeRequired Then
            Try
                Me.BeginInvoke(New MethodInvoker(Sub() myBox.Show(Lang.GetString("Message_Request_TimeOut"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)))
            Catch ex As InvalidOperationException
            End Try
        Else
            myBox.Show(Lang.GetString("Message_Request_TimeOut"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    Private Sub btn_Write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Write.Click
        Try

            Dim chnlID As String = String.Empty

            If Not Terminal.GetChannelID(chnlID, _TerminalID) Then
                myBox.Show(Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Each time-zone combo must have a selection: index -1 makes Zonelst throw, and the
            ' Catch reports it before anything is sent. Zone selections are translated back to
            ' TimeZoneIDs through Zonelst, and the other values go as they are.
            Dim ParaLst As New List(Of Request.DoorSettingRequest.DoorPara)
            ParaLst.Add(New Request.DoorSettingRequest.DoorPara(Request.DoorSettingRequest.ParameterType.CardAndPersonalPasswordTimeZoneIndex, Zonelst(Me.cbo_CardAndPersonalPasswordTimeZoneIndex.SelectedIndex), 0))
            ParaLst.Add(New Request.DoorSettingRequest.DoorPara(Request.DoorSettingRequest.ParameterType.CommonPasswordTimeZoneIndex, Zonelst(Me.cbo_CommonPasswordTimeZoneIndex.SelectedIndex), 0))
            ParaLst.Add(New Request.DoorSettingRequest.DoorPara(Request.DoorSettingRequest.ParameterType.CardOnlyTimeZoneIndex, Zonelst(Me.cbo_CardOnlyTimeZoneIndex.SelectedIndex), 0))
            ParaLst.Add(New Request.DoorSettingRequest.DoorPara(Request.DoorSettingRequest.ParameterType.CardOrCommonPasswordTimeZoneIndex, Zonelst(Me.cbo_CardOrCommonPasswordTimeZoneIndex.SelectedIndex), 0))
            ' LockReleaseTimeZoneIndex carries the first-card choice as its second value, so the two
            ' lock-release combos are written together.
            ParaLst.Add(New Request.DoorSettingRequest.DoorPara(Request.DoorSettingRequest.ParameterType.LockReleaseTimeZoneIndex, Zonelst(Me.cbo_LockReleaseTimeZoneIndex.SelectedIndex), Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.SelectedIndex))
            ParaLst.Add(New Request.DoorSettingRequest.DoorPara(Request.DoorSettingRequest.ParameterType.ExitButtonTimeZoneIndex, Zonelst(Me.cbo_ExitButtonTimeZoneIndex.SelectedIndex), 0))
            ' AntiPassBackLevel carries both anti-passback levels, in first and out second.
            ParaLst.Add(New Request.DoorSettingRequest.DoorPara(Request.DoorSettingRequest.ParameterType.AntiPassBackLevel, CInt(Me.nup_AntiPassBackINLevel.Value), CInt(Me.nup_AntiPassBackOutLevel.Value)))
            ParaLst.Add(New Request.DoorSettingRequest.DoorPara(Request.DoorSettingRequest.ParameterType.LockReleaseTime, CInt(Me.nup_LockReleaseTime.Value), 0))
            ParaLst.Add(New Request.DoorSettingRequest.DoorPara(Request.DoorSettingRequest.ParameterType.DoorOpenDelayTime, CInt(Me.nup_DoorOpenDelayTime.Value), 0))
            ParaLst.Add(New Request.DoorSettingRequest.DoorPara(Request.DoorSettingRequest.ParameterType.AccessLogRecord, Me.cbo_AccessLogRecord.SelectedIndex, 0))
            ParaLst.Add(New Request.DoorSettingRequest.DoorPara(Request.DoorSettingRequest.ParameterType.DoorSensorMode, Me.cbo_DoorSensorMode.SelectedIndex, 0))
            ParaLst.Add(New Request.DoorSettingRequest.DoorPara(Request.DoorSettingRequest.ParameterType.StillOpenDelayTime, CInt(Me.nup_DoorRelayDelayTime.Value), 0))
            ' All parameters go in one request, run through the form from Executor.CreateForm.
            ' This form closes once that dialog returns, whatever the outcome.
            Dim reqObj As New Request.DoorSettingRequest(_TerminalID, CByte(_DoorNo), ParaLst)
            Dim Ea As New Service.ExecuteArgz(chnlID, reqObj)
            Dim lst As New List(Of Service.ExecuteArgz)
            lst.Add(Ea)
            Dim frm As Form = Executor.CreateForm(lst, Nothing, "")
            frm.ShowDialog()
            Me.Close()
        Catch ex As Exception
            myBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Sub SetLang()
        Me.Text = Lang.GetString("Form_Door_DoorConfigure")
        Me.lbl_CardAndPersonalPassword_TZ.Text = Lang.GetString("Form_Door_CardAndPersonalPassword_TimeZone")
        Me.lbl_Password_TZ.Text = Lang.GetString("Form_Door_Password_TimeZone")
        Me.lbl_Card_TZ.Text = Lang.GetString("Form_Door_Card_TimeZone")
        Me.lbl_CardOrPassword_TZ.Text = Lang.GetString("Form_Door_CardOrPassword_TimeZone")
        Me.lbl_LockRelease_TZ.Text = Lang.GetString("Form_Door_LockRelease_TimeZone")
        Me.lbl_LockRelease_TZ_FirstCard.Text = Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard")
        Me.lbl_ExitButton_TZ.Text = Lang.GetString("Form_Door_ExitButton_TimeZone")
        Me.lbl_AntiPassBack_Level.Text = Lang.GetString("Form_Door_AntiPassBack_Level")
        Me.lbl_AntiPassBack_Level_In.Text = Lang.GetString("Form_Door_AntiPassBack_Level_In")
        Me.lbl_AntiPassBack_Level_Out.Text = Lang.GetString("Form_Door_AntiPassBack_Level_Out")
        Me.lbl_DoorCloseDelayTime.Text = Lang.GetString("Form_Door_DoorOpenDelayTime")
        Me.lbl_DoorCloseDelayTime_Unit.Text = Lang.GetString("DateTime_Second")
        Me.lbl_DoorOpenDelayTime.Text = Lang.GetString("Form_Door_DoorCloseDelayTime")
        Me.lbl_DoorOpenDelayTime_Unit.Text = Lang.GetString("DateTime_Second")
        Me.lbl_EntryLogRecordable.Text = Lang.GetString("Form_Door_EntryLogRecordable")
        Me.lbl_DoorSensorMode.Text = Lang.GetString("Form_Door_DoorSensorMode")
        ' The third seconds label reuses the unit text already looked up for the delay time.
        Me.lblSec2.Text = Me.lbl_DoorCloseDelayTime_Unit.Text
        Me.lbl_DoorRelayDelayTime.Text = Lang.GetString("Form_Door_StillOpenDelayTime")
        Me.btn_Write.Text = Lang.GetString("Form_Button_OK")
        Me.btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
    End Sub
End Class
