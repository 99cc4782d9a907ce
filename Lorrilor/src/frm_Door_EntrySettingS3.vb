' Shows a dialog that reads one door's access settings from a terminal and writes the edited
' settings back. The constructor records the terminal and door and fits the layout to the door.
' Load fills the combo boxes with time zones and fixed choices, shows the form, then Read sends a
' GetDoorSettingRequest, subscribes to the entity-arrival event and arms a one-shot 8-second
' timer. The reply handler and CheckTimeOut race for that timer through StopTimer under TimerLock:
' the caller that disposes it decides the outcome. DisplayAsync fills the controls on the UI
' thread, and btn_Write_Click turns them back into DoorPara entries and runs them through the
' Executor dialog.
Imports TaldaLia.Define
Imports TaldaLia.Service
Imports TaldaLia.Request
Imports System.Threading
Imports TaldaLia.Entity

Public Class frm_Door_EntrySettingS3

    ''' <summary>
    ''' Identify the device and door for both the read and the write requests; set once in the
    ''' constructor.
    ''' </summary>
    Private _TerminalID As Integer = 0
    Private _DoorNo As Integer = 0


    ''' <summary>
    ''' Time-zone IDs in the same order as the items of every time-zone combo box, so item index i
    ''' stands for ID Zonelst(i); ini builds both in the same loop to keep this true.
    ''' </summary>
    Private Zonelst As New List(Of Integer)

    Sub New(ByVal TerminalID As Integer, ByVal DoorNo As Integer)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        _TerminalID = TerminalID
        _DoorNo = DoorNo
        Formator.FormatForm(Me)
        SetLang()

        ' Door 1 hides Panel2 and closes the gap, e.g. with a Panel2 height of 60 both buttons
        ' move up 60 and the form shrinks by 60; door 2 and any other number keep Panel2.
        ' btn_Write_Click later checks Panel2.Visible to decide whether to send the dual
        ' interlocking and door-open-delay parameters.
        Select Case DoorNo
            Case 1
                Me.Panel2.Visible = False
                Me.btn_Cancel.Top -= Me.Panel2.Height
                Me.btn_Write.Top = Me.btn_Cancel.Top
                Me.Height -= Me.Panel2.Height
            Case 2
        End Select
  
    End Sub

    ''' <summary>
    ''' Non-Nothing only while a read request is waiting for its reply; created in Read and cleared
    ''' only by StopTimer.
    ''' </summary>
    Private CheckTimer As Threading.Timer
    ''' <summary>
    ''' Guards CheckTimer, because the timer callback runs on a thread-pool thread while Read, the
    ''' reply handler and FormClosing can reach it from other threads.
    ''' </summary>
    Private ReadOnly TimerLock As New Object
    Private Sub frm_Door_EntrySetting_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' A True result means a request was still pending and its handler still subscribed;
            ' otherwise the reply or the timeout has already unsubscribed. Any exception is
            ' swallowed so closing is never blocked.
            If StopTimer() Then
                RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
            End If
        Catch ex As Exception

        End Try
     
    End Sub
    Private Sub frm_Door_EntrySetting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The lists must be filled before Read, because DisplayAsync selects items by index and
        ' needs them to exist.
        ini()
        ' Showing the form before Read keeps it visible during the wait and ensures the window
        ' handle exists for the BeginInvoke in HandleGetDataEntity.
        Me.Show()
        Read()
    End Sub


    Sub ini()
        Try
            System.Windows.Forms.Application.DoEvents()

            '绑定时区
            Using dt As DataTable = DBStore.LoadTimeZone("")

                ' For each time-zone row the caption is added to every time-zone combo and the ID
                ' to Zonelst, e.g. TimeZoneID 3 with Name "Day" gives the item "[3]:Day".
                For Each dr As DataRow In dt.Rows
                    Dim Key As String = "[" & dr("TimeZoneID") & "]:" & dr("Name")
                    ' Controls lists only direct children, so the form, Panel1 and Panel2 each
                    ' need their own loop to reach every combo box.
                    For Each cbo As Control In Me.Controls
                        ' The check compares the exact type name, so a control of a class derived
                        ' from ComboBox with another name is skipped.
                        If cbo.GetType.Name <> "ComboBox" Then Continue For

                        Select Case cbo.Name
                            ' These combos take fixed option lists further down instead of time
                            ' zones.
                            Case "cbo_AccessLogRecord", "cbo_DoorSensorMode"
                                Continue For
                            Case "cbo_MultipleBadgeTimeZoneIndex_Type", _
                                "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type", _
                                "cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type", _
                                "cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded", _
                                "cbo_RemoteGrantNeeded", _
                                "cbo_DualInterlockingChecking"
                                Continue For
                            Case Else
                                Dim cmd As ComboBox = cbo
                                cmd.Items.Add(Key)
                        End Select

                    Next

                    For Each cbo As Control In Me.Panel1.Controls
                        If cbo.GetType.Name <> "ComboBox" Then Continue For

                        Select Case cbo.Name
                            Case "cbo_AccessLogRecord", "cbo_DoorSensorMode"
                                Continue For
                            Case "cbo_MultipleBadgeTimeZoneIndex_Type", _
                                "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type", _
                                "cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type", _
                                "cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded", _
                                "cbo_RemoteGrantNeeded", _
                                "cbo_DualInterlockingChecking"
                                Continue For
                            Case Else
                                Dim cmd As ComboBox = cbo
                                cmd.Items.Add(Key)
                        End Select

                    Next


                    For Each cbo As Control In Me.Panel2.Controls
                        If cbo.GetType.Name <> "ComboBox" Then Continue For

                        Select Case cbo.Name
                            Case "cbo_AccessLogRecord", "cbo_DoorSensorMode"
                                Continue For
                            Case "cbo_MultipleBadgeTimeZoneIndex_Type", _
                                "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type", _
                                "cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type", _
                                "cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded", _
                                "cbo_RemoteGrantNeeded", _
                                "cbo_DualInterlockingChecking"
                                Continue For
                            Case Else
                                Dim cmd As ComboBox = cbo
                                cmd.Items.Add(Key)
                        End Select

                    Next

                    ' Added once per row after all three loops, keeping Zonelst's positions equal
                    ' to the combo item positions.
                    Zonelst.Add(dr("TimeZoneID"))

                  

                Next
            End Using
            ' The order of these items is the order of the values the device uses: DisplayAsync
            ' sets SelectedIndex straight from the entity and btn_Write_Click sends SelectedIndex
            ' straight back, e.g. index 1 here is "Record".
            cbo_AccessLogRecord.Items.Add(Pub.Lang.GetString("Form_Door_EntryLogRecordable_Ignore"))
            cbo_AccessLogRecord.Items.Add(Pub.Lang.GetString("Form_Door_EntryLogRecordable_Record"))
            cbo_AccessLogRecord.Items.Add(Pub.Lang.GetString("Form_Door_EntryLogRecordable_TA"))


            ' Index 0 is two cards and index 1 is three; the same index travels as the DoorPara's
            ' second value for the matching time zone.
            cbo_MultipleBadgeTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Two"))
            cbo_MultipleBadgeTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Three"))

            cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Two"))
            cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Three"))

            cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Two"))
            cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.Items.Add(Pub.Lang.GetString("Form_Door_CardNeeded_Three"))

            ' Index 0 is not needed and 1 is needed; it is sent as the second value of the
            ' lock-release time-zone parameter.
            cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Items.Add(Pub.Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard_NotNeeded"))
            cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Items.Add(Pub.Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard_Needed"))


            cbo_DualInterlockingChecking.Items.Add(Pub.Lang.GetString("Form_Door_DualInterLock_Disabled"))
            cbo_DualInterlockingChecking.Items.Add(Pub.Lang.GetString("Form_Door_DualInterLock_Enabled"))


            cbo_RemoteGrantNeeded.Items.Add(Pub.Lang.GetString("Form_Door_RemoteControlNeeded_Disabled"))
            cbo_RemoteGrantNeeded.Items.Add(Pub.Lang.GetString("Form_Door_RemoteControlNeeded_Enabled"))


        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Sub Read()
        System.Windows.Forms.Application.DoEvents()

        Dim CHID As String = String.Empty
        ' Without a channel no request is sent and writing is disabled, because the form would
        ' hold only defaults.
        If Terminal.GetChannelID(CHID, _TerminalID) = False Then
            Me.btn_Write.Enabled = False
            MyBox.Show(Pub.Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' CByte throws an OverflowException for a door number outside 0 to 255.
        Dim req As New GetDoorSettingRequest(_TerminalID, CByte(_DoorNo))

        Dim Ea As New ExecuteArgz(CHID, req)
        ' Removing before adding leaves exactly one subscription when Read runs again, so a reply
        ' is never handled twice.
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
        AddHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
        ' Disposes any earlier timer so an old timeout cannot fire against the new request.
        StopTimer()
        SyncLock TimerLock
            ' Due time 8000 ms with period -1 makes the callback fire once. It is armed before the
            ' request is sent so an early reply finds a timer to stop.
            CheckTimer = New Threading.Timer(New Threading.TimerCallback(AddressOf CheckTimeOut), Nothing, 8000, -1)
        End SyncLock

        Host.SendingQueue.Send(Ea)
    End Sub

    ''' <summary>
    ''' Re-reads the settings; Read's remove-then-add keeps a single subscription.
    ''' </summary>
    Private Sub btn_Read_Click(sender As Object, e As EventArgs)
        Me.Read()
    End Sub

    Sub HandleGetDataEntity(ByVal Ea As ExecuteArgz)
        Try
            ' The event is raised for every arriving entity, so only door-setting replies are
            ' handled; others leave the subscription in place.
            If Ea.CommandType <> CommandType.GetDoorSetting Then Exit Sub
            ' Unsubscribing first makes later door-setting replies do nothing for this form.
            RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
            ' BeginInvoke needs a window handle. Once the form is closed the reply is dropped;
            ' otherwise DisplayAsync runs on the UI thread with the ExecuteArgz passed as its
            ' sender argument.
            If Me.IsHandleCreated Then
                Me.BeginInvoke(New EventHandler(AddressOf DisplayAsync), New Object() {Ea, EventArgs.Empty})
            End If
            StopTimer()


        Catch ex As Exception
            MyBox.Show(ex.ToString, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Sub DisplayAsync(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The ExecuteArgz arrives as sender because HandleGetDataEntity packs it into the
            ' EventHandler's argument array.
            Dim Ea As ExecuteArgz = sender
            Dim Entity As GetDoorSettingEntity = Ea.CallbackEntity
            If Ea.IsCompleted Then
              

                ' Each device time-zone ID is turned back into a combo index through Zonelst, e.g.
                ' with Zonelst {1, 3, 7} and CardOnlyTimeZoneIndex 7, cbo_CardOnlyTimeZoneIndex
                ' gets index 2. An ID not in the list leaves that combo's selection unchanged, and
                ' a repeated ID would select its last position.
                For i As Integer = 0 To Zonelst.Count - 1
                    If Entity.FirstSpecifiedCardINTimeZoneIndex = Zonelst(i) Then
                        Me.cbo_FirstSpecifiedCardINTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.MultipleBadgeAndAdminPasswordTimeZoneIndex = Zonelst(i) Then
                        Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.MultipleBadgeAndPersonalPasswordTimeZoneIndex = Zonelst(i) Then
                        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.MultipleBadgeTimeZoneIndex = Zonelst(i) Then
                        Me.cbo_MultipleBadgeTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.CardAndAdminPasswordTimeZoneIndex = Zonelst(i) Then
                        Me.cbo_CardAndAdminPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.AdminPasswordTimeZoneIndex = Zonelst(i) Then
                        Me.cbo_AdminPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.CardAndPersonalPasswordTimeZoneIndex = Zonelst(i) Then
                        Me.cbo_CardAndPersonalPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.CommonPasswordTimeZoneIndex = Zonelst(i) Then
                        Me.cbo_CommonPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.CardOnlyTimeZoneIndex = Zonelst(i) Then
                        Me.cbo_CardOnlyTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.CardOrCommonPasswordTimeZoneIndex = Zonelst(i) Then
                        Me.cbo_CardOrCommonPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.LockReleaseTimeZoneIndex = Zonelst(i) Then
                        Me.cbo_LockReleaseTimeZoneIndex.SelectedIndex = i
                    End If
                    If Entity.ExitButtonTimeZoneIndex = Zonelst(i) Then
                        Me.cbo_ExitButtonTimeZoneIndex.SelectedIndex = i
                    End If
                Next

                ' These values are used directly as item indexes. A value past the items added in
                ' ini throws ArgumentOutOfRangeException, which the Catch below shows, and the
                ' later fields are not set.
                Me.cbo_MultipleBadgeTimeZoneIndex_Type.SelectedIndex = Entity.MultipleBadgeTimeZoneIndex_DoubleTriple
                Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.SelectedIndex = Entity.MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple
                Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type.SelectedIndex = Entity.MultipleBadgeAndAdminPasswordTimeZoneIndex_DoubleTriple
                Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.SelectedIndex = Entity.LockReleaseTimeZoneIndex_AfterFirstCardNeeded

                ' NumericUpDown.Value throws if the device value lies outside the control's
                ' Minimum and Maximum, with the same effect as an out-of-range index.
                Me.nup_AntiPassBackINLevel.Value = Entity.AntiPassBackINLevel
                Me.nup_AntiPassBackOutLevel.Value = Entity.AntiPassBackOutLevel


                Me.cbo_DualInterlockingChecking.SelectedIndex = Entity.DualInterlockingChecking
                Me.cbo_RemoteGrantNeeded.SelectedIndex = Entity.RemoteGrantNeeded
                Me.nup_LockReleaseTime.Value = Entity.LockReleaseTime
                Me.nup_DoorOpenDelayTime.Value = Entity.DoorOpenDelayTime
                Me.cbo_AccessLogRecord.SelectedIndex = Entity.AccessLogRecord
            Else
                ' A failed request shows the executor's error text and leaves the controls as ini
                ' left them.
                MyBox.Show(Ea.ErrorMessage, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Reached from the timer when the wait runs out. Unsubscribes so a late
    ''' reply is not displayed.
    ''' </summary>
    Sub CheckTimeOut(ByVal obj As Object)

        ' Exits silently when the reply or FormClosing has already stopped the timer, so the
        ' timeout message is shown at most once and only while the request is pending.
        If Not StopTimer() Then Exit Sub
        ' Unsubscribes only after winning the timer, so a handler that has already stopped the
        ' timer is never removed twice.
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetDataEntity
        MyBox.Show(Pub.Lang.GetString("Message_Request_TimeOut"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Returns True only to the caller that disposes a live timer. The lock makes exactly one of
    ''' concurrent callers see True, which is how the timeout, the reply and FormClosing agree on
    ''' who cleans up.
    ''' </summary>
    Private Function StopTimer() As Boolean
        Dim stopped As Boolean = False
        SyncLock TimerLock
            If CheckTimer IsNot Nothing Then
                CheckTimer.Dispose()
                CheckTimer = Nothing
                stopped = True
            End If
        End SyncLock
        Return stopped
    End Function


    Private Sub btn_Write_Click(sender As System.Object, e As System.EventArgs) Handles btn_Write.Click
        Try
            Dim CHID As String = String.Empty
            ' The write builds its own request, so a missing channel only shows a message and
            ' sends nothing.
            If Terminal.GetChannelID(CHID, _TerminalID) = False Then
                MyBox.Show(Pub.Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Each DoorPara carries a parameter type, a main value and a second value: time zones
            ' send the Zonelst ID of the selected item with 0 or a type index, and anti-passback
            ' sends the in and out levels together.
            Dim doorpars As New List(Of DoorSettingRequest.DoorPara)
            ' With nothing selected, SelectedIndex is -1 and Zonelst(-1) throws
            ' ArgumentOutOfRangeException. The Catch shows it and nothing is sent.
            doorpars.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.FirstSpecifiedCardINTimeZoneIndex, Zonelst(cbo_FirstSpecifiedCardINTimeZoneIndex.SelectedIndex), 0))
            doorpars.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.MultipleBadgeAndAdminPasswordTimeZoneIndex, Zonelst(cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex.SelectedIndex), Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type.SelectedIndex))
            doorpars.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.MultipleBadgeAndPersonalPasswordTimeZoneIndex, Zonelst(cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.SelectedIndex), Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.SelectedIndex))
            doorpars.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.MultipleBadgeTimeZoneIndex, Zonelst(cbo_MultipleBadgeTimeZoneIndex.SelectedIndex), Me.cbo_MultipleBadgeTimeZoneIndex_Type.SelectedIndex))
            doorpars.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.CardAndAdminPasswordTimeZoneIndex, Zonelst(cbo_CardAndAdminPasswordTimeZoneIndex.SelectedIndex), 0))
            doorpars.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.AdminPasswordTimeZoneIndex, Zonelst(cbo_AdminPasswordTimeZoneIndex.SelectedIndex), 0))
            doorpars.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.CardAndPersonalPasswordTimeZoneIndex, Zonelst(cbo_CardAndPersonalPasswordTimeZoneIndex.SelectedIndex), 0))
            doorpars.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.CommonPasswordTimeZoneIndex, Zonelst(cbo_CommonPasswordTimeZoneIndex.SelectedIndex), 0))
            doorpars.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.CardOnlyTimeZoneIndex, Zonelst(cbo_CardOnlyTimeZoneIndex.SelectedIndex), 0))
            doorpars.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.CardOrCommonPasswordTimeZoneIndex, Zonelst(cbo_CardOrCommonPasswordTimeZoneIndex.SelectedIndex), 0))
            doorpars.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.LockReleaseTimeZoneIndex, Zonelst(cbo_LockReleaseTimeZoneIndex.SelectedIndex), cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.SelectedIndex))
            doorpars.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.ExitButtonTimeZoneIndex, Zonelst(cbo_ExitButtonTimeZoneIndex.SelectedIndex), 0))
            doorpars.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.AntiPassBackLevel, Convert.ToInt32(nup_AntiPassBackINLevel.Value), Convert.ToInt32(nup_AntiPassBackOutLevel.Value)))
            ' Panel2 is visible for every door except 1, so for door 1 these two parameters are
            ' not written.
            If Me.Panel2.Visible = True Then
                doorpars.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.DualInterlockingChecking, Me.cbo_DualInterlockingChecking.SelectedIndex, 0))
                doorpars.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.DoorOpenDelayTime, Convert.ToInt32(nup_DoorOpenDelayTime.Value), 0))
            End If
            doorpars.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.RemoteGrantNeeded, Me.cbo_RemoteGrantNeeded.SelectedIndex, 0))
            doorpars.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.LockReleaseTime, Convert.ToInt32(nup_LockReleaseTime.Value), 0))
            doorpars.Add(New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.AccessLogRecord, Me.cbo_AccessLogRecord.SelectedIndex, 0))


            Dim req As New DoorSettingRequest(_TerminalID, CByte(_DoorNo), doorpars)
            Dim Ea As New ExecuteArgz(CHID, req)


            Dim eaList As New List(Of ExecuteArgz)
            eaList.Add(Ea)

            ' The executor form runs the single request modally; this form closes once that dialog
            ' returns, whatever its result.
            Dim f As Form = Executor.CreateForm(eaList, Nothing, "")
            f.ShowDialog()

            Me.Close()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' All captions come from Pub.Lang by key; the constructor calls this after FormatForm.
    ''' </summary>
    Sub SetLang()
        Me.Text = Pub.Lang.GetString("Form_Door_DoorConfigure")
        lbl_FirstCardIn_TZ.Text = Pub.Lang.GetString("Form_Door_FirstCardIn_TimeZone")


        lbl_MultiCardAndAdminPassword_TZ.Text = Pub.Lang.GetString("Form_Door_MultiCardAndAdminPassword_TimeZone")
        lbl_MultiCardAndPersonalPassword_TZ.Text = Pub.Lang.GetString("Form_Door_MultiCardAndPersonalPassword_TimeZone")
        lbl_MultiCard_TZ.Text = Pub.Lang.GetString("Form_Door_MultiCard_TimeZone")

        lbl_CardAndAdminPassword_TZ.Text = Pub.Lang.GetString("Form_Door_CardAndAdminPassword_TimeZone")
        lbl_AdminPassword_TZ.Text = Pub.Lang.GetString("Form_Door_AdminPassword_TimeZone")
        lbl_CardAndPersonalPassword_TZ.Text = Pub.Lang.GetString("Form_Door_CardAndPersonalPassword_TimeZone")
        lbl_Password_TZ.Text = Pub.Lang.GetString("Form_Door_Password_TimeZone")
        lbl_Card_TZ.Text = Pub.Lang.GetString("Form_Door_Card_TimeZone")
        lbl_CardOrPassword_TZ.Text = Pub.Lang.GetString("Form_Door_CardOrPassword_TimeZone")
        lbl_LockRelease_TZ.Text = Pub.Lang.GetString("Form_Door_LockRelease_TimeZone")
        lbl_LockRelease_TZ_FirstCard.Text = Pub.Lang.GetString("Form_Door_LockRelease_TimeZone_FirstCard")
        lbl_ExitButton_TZ.Text = Pub.Lang.GetString("Form_Door_ExitButton_TimeZone")

        lbl_AntiPassBack_Level.Text = Pub.Lang.GetString("Form_Door_AntiPassBack_Level")
        lbl_AntiPassBack_Level_In.Text = Pub.Lang.GetString("Form_Door_AntiPassBack_Level_In")
        lbl_AntiPassBack_Level_Out.Text = Pub.Lang.GetString("Form_Door_AntiPassBack_Level_Out")
        lbl_DualInterLock.Text = Pub.Lang.GetString("Form_Door_DualInterLock")
        lbl_RemoteControlNeeded.Text = Pub.Lang.GetString("Form_Door_RemoteControlNeeded")
        lbl_DoorCloseDelayTime.Text = Pub.Lang.GetString("Form_Door_DoorOpenDelayTime")
        lbl_DoorCloseDelayTime_Unit.Text = Pub.Lang.GetString("DateTime_Second")
        lbl_DoorOpenDelayTime.Text = Pub.Lang.GetString("Form_Door_DoorCloseDelayTime")
        lbl_DoorOpenDelayTime_Unit.Text = Pub.Lang.GetString("DateTime_Second")
        lbl_EntryLogRecordable.Text = Pub.Lang.GetString("Form_Door_EntryLogRecordable")

        Me.btn_Write.Text = Pub.Lang.GetString("Form_Button_OK")
        Me.btn_Cancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
    End Sub
End Class
