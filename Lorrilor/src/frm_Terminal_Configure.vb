' Reads a terminal's system parameters over a channel one request at a time, shows them in the
' form, and writes edited values back. Load builds cmdList for the terminal model, subscribes to
' the shared entity-arrival event and calls GetInfo, which sends one read request per parameter
' and arms a 5 second one-shot timer. Replies reach HandleGetInfoObject, which hands reads to
' addlist on the form's thread and counts write acknowledgements under a lock. The shared counter
' intPara is compared with cmdList.Count: reads fill the form with ShowEntity, writes trigger
' addTime to save and close, and CheckTimeOut reports a timeout if the count falls short. Both the
' read and the write phase reset the counter before sending.
Imports TaldaLia.Entity
Imports System.Threading
Imports TaldaLia
Imports TaldaLia.Service
Imports TaldaLia.IRequest
Imports TaldaLia.Request
Imports Host
Public Class frm_Terminal_Configure

    ''' <summary>
    ''' Stays empty when no channel is given; Load, GetInfo and the write button check it to tell a
    ''' connected terminal from an unconnected one.
    ''' </summary>
    Private _ChannelID As String = String.Empty
    Private _TerminalID As Integer = Integer.MinValue
    ''' <summary>
    ''' Its keys are the parameters this model reads and writes, and its Count is the number of
    ''' replies each phase waits for. The Boolean values are set to False and are not read here.
    ''' </summary>
    Private cmdList As New Dictionary(Of TerminalParameter, Boolean)
    ''' <summary>
    ''' Holds the same keys as cmdList and is the list both send loops walk through.
    ''' </summary>
    Private copyList As New List(Of TerminalParameter)

    ''' <summary>
    ''' Collects fields from the separate per-parameter replies until all have arrived.
    ''' </summary>
    Private myEntity As GetSystemParameterEntity
    ''' <summary>
    ''' Counts replies in the current phase. The handler, the timer callback and the write button
    ''' change it under intParaLock.
    ''' </summary>
    Private intPara As Integer = 0
    Private intParaLock As New Object
    ''' <summary>
    ''' One-shot timer, due after 5000 ms, that GetInfo and the write button re-arm. addTime stops
    ''' it and FormClosing disposes it.
    ''' </summary>
    Private CheckTimer As Threading.Timer
    Private LastSendTime As DateTime = Now
    Private _ModelType As LorrilorDefine.ModelType
    ''' <summary>
    ''' The values are passed into requests and matched against a reply's DORTAVOParameter in
    ''' addlist, so they should not be renumbered.
    ''' </summary>
    Private Enum TerminalParameter
        SaveConfiguration = 0
        SEMACID = 1
        WGReaderFormat = 2
        SEMACIPAddress = 3
        DORTAVOSubnetMask = 4
        DORTAVOGateway = 5
        SEMACDNSServer = 6
        ControlMode = 7
        ListenPortNumber = 8
        AntiPassBack = 9
        AntiDuresss = 10
        Reserved = 11
        WebManagementPort = 12
        AlarmTriggerLevel = 13
        SoftIPAddress = 14
        NextSEMACIP = 15
        IPCameraIP = 16
        WorkingMode = 17
    End Enum
    Public Sub New(ByVal ChannelID As String, ByVal TerminalID As Integer, ByVal ModelType As LorrilorDefine.ModelType)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' A null or empty ChannelID leaves _ChannelID empty, and Load then shows the not-connected
        ' message instead of querying.
        If Not String.IsNullOrEmpty(ChannelID) Then
            _ChannelID = ChannelID
        End If
        _TerminalID = TerminalID
        _ModelType = ModelType
        ' Captions and combo items are filled before FormatForm runs on the finished controls.
        SetLang()
        ini()
        Formator.FormatForm(Me)
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Removing the handler stops the shared event from calling into a closed form, and disposing
    ''' the timer stops CheckTimeOut from firing afterwards.
    ''' </summary>
    Private Sub frm_Terminal_Configure_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetInfoObject
        If Not IsNothing(CheckTimer) Then
            CheckTimer.Dispose()
            CheckTimer = Nothing
        End If
    End Sub

    Private Sub frm_TerminalConfigure_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        System.Windows.Forms.Application.DoEvents()
        If Not String.IsNullOrEmpty(_ChannelID) Then
            cmdList.Add(TerminalParameter.SEMACID, False)
            cmdList.Add(TerminalParameter.SEMACIPAddress, False)
            cmdList.Add(TerminalParameter.DORTAVOSubnetMask, False)
            cmdList.Add(TerminalParameter.DORTAVOGateway, False)
            cmdList.Add(TerminalParameter.SEMACDNSServer, False)
            cmdList.Add(TerminalParameter.SoftIPAddress, False)
            cmdList.Add(TerminalParameter.WebManagementPort, False)
            cmdList.Add(TerminalParameter.ListenPortNumber, False)
            ' Only DORTAVO models query ControlMode. Webpass adds nothing here, which gives the 12
            ' versus 11 counts.
            Select Case _ModelType
                Case LorrilorDefine.ModelType.DORTAVO
                    cmdList.Add(TerminalParameter.ControlMode, False)
                Case LorrilorDefine.ModelType.Webpass
            End Select
            cmdList.Add(TerminalParameter.AntiPassBack, False)
            cmdList.Add(TerminalParameter.AntiDuresss, False)
            cmdList.Add(TerminalParameter.NextSEMACIP, False)
            For Each kvp As KeyValuePair(Of TerminalParameter, Boolean) In cmdList
                copyList.Add(kvp.Key)
            Next
            Select Case _ModelType
                Case LorrilorDefine.ModelType.DORTAVO
                    cbo_ControlMode.Enabled = True
                Case Else
                    cbo_ControlMode.Enabled = False
            End Select
            ' Removing a handler that was never added has no effect, so the remove before the add
            ' leaves exactly one subscription.
            RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetInfoObject
            AddHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetInfoObject
            GetInfo()
        Else
            ' With no channel only Cancel works. Show comes first so the message box appears over
            ' a visible form.
            btnCancel.Enabled = True
            btn_WriterToTerminal.Enabled = False
            Show()
            MyBox.Show(Pub.Lang.GetString("Message_Terminal_NotConnected"))
        End If
    End Sub

    ''' <summary>
    ''' The item order is the wire value: SelectedIndex 0 is TwoDoorsOneWay or Disable, and 1 is
    ''' OneDoorTwoWays or Enable. ShowEntity and the write button both rely on this mapping.
    ''' </summary>
    Public Sub ini()
        cbo_ControlMode.Items.Clear()
        cbo_ControlMode.Items.Add(Pub.Lang.GetString("Form_Terminal_ControlMode_TwoDoorsOneWay"))
        cbo_ControlMode.Items.Add(Pub.Lang.GetString("Form_Terminal_ControlMode_OneDoorTwoWays"))
        cbo_AntiDuress.Items.Clear()
        cbo_AntiDuress.Items.Add(Pub.Lang.GetString("Form_Terminal_Disable"))
        cbo_AntiDuress.Items.Add(Pub.Lang.GetString("Form_Terminal_Enable"))
        cbo_AntiPassBack.Items.Clear()
        cbo_AntiPassBack.Items.Add(Pub.Lang.GetString("Form_Terminal_Disable"))
        cbo_AntiPassBack.Items.Add(Pub.Lang.GetString("Form_Terminal_Enable"))
    End Sub

    Private Sub HandleGetInfoObject(ByVal Ea As ExecuteArgz)
        ' Read replies go to addlist unchanged. Write replies are counted here under the lock, and
        ' only completed ones count, so one failed write leaves the count short and the timer
        ' reports a timeout.
        Select Case Ea.CommandType
            Case TaldaLia.Define.CommandType.GetSystemParameter
                ' The argument travels as the EventHandler sender, and addlist casts it back.
                Me.BeginInvoke(New EventHandler(AddressOf addlist), New Object() {Ea})
            Case TaldaLia.Define.CommandType.ConfigureSystemParameter
                If Not IsNothing(Ea) Then
                    SyncLock intParaLock
                        If Ea.IsCompleted Then
                            intPara += 1
                        End If
                        If intPara >= cmdList.Count Then
                            ' For example, on a DORTAVO terminal the twelfth completed
                            ' acknowledgement posts addTime.
                            Me.BeginInvoke(New EventHandler(AddressOf addTime), New Object() {Ea})
                        End If
                    End SyncLock
                End If
            Case Else
        End Select
    End Sub
    Sub addTime(ByVal sender As Object, ByVal e As EventArgs)
        ' The count is checked again on the form's thread before saving.
        If intPara >= cmdList.Count Then
            ' SaveConfiguration goes out only after every parameter write is acknowledged, as the
            ' final step.
            Dim req As New ConfigureSystemParameterRequest(_TerminalID, ConfigureSystemParameterRequest.ParameterType.SaveConfiguration)
            Dim ea As New ExecuteArgz(_ChannelID, req)
            Host.SendingQueue.Send(ea)
            ' The timer stops before the modal message, so CheckTimeOut cannot report a timeout
            ' while the message is open.
            CheckTimer.Change(Timeout.Infinite, Timeout.Infinite)

            SyncLock intParaLock
                intPara = 0
            End SyncLock
            MyBox.Show(Pub.Lang.GetString("Message_Terminal_WriteSuccess_WaitSomeTime"), Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The channel is shut down after the save request is queued, and then the form closes.
            ServiceModel.ShutDown(_ChannelID)
            Close()
        End If
    End Sub
    Sub addlist(ByVal sender As Object, ByVal e As EventArgs)
        ' sender is the ExecuteArgz passed by BeginInvoke in HandleGetInfoObject.
        Dim ea As ExecuteArgz = CType(sender, ExecuteArgz)
        Dim st As GetSystemParameterEntity = CType(ea.CallbackEntity, GetSystemParameterEntity)
        If myEntity Is Nothing Then
            myEntity = New GetSystemParameterEntity
        End If
        ' A reply with no entity is ignored and does not count toward the expected total.
        If Not IsNothing(st) Then
            ' One reply per requested parameter is expected. Once intPara reaches cmdList.Count
            ' (12 for DORTAVO, 11 otherwise, since ControlMode is not requested), the form is filled
            ' in.
            intPara += 1
            ' Each reply carries one parameter, and only that parameter's fields are copied, so
            ' the others keep values from earlier replies. AntiPassBack and AntiDuress each bring
            ' two fields.
            Select Case st.DORTAVOParameter
                Case TerminalParameter.SEMACID
                    myEntity.TerminalID = st.TerminalID
                Case TerminalParameter.SEMACIPAddress
                    myEntity.DortavoIPAddress = st.DortavoIPAddress
                Case TerminalParameter.DORTAVOSubnetMask
                    myEntity.DortavoSubnetMask = st.DortavoSubnetMask
                Case TerminalParameter.DORTAVOGateway
                    myEntity.DortavoGateway = st.DortavoGateway
                Case TerminalParameter.SEMACDNSServer
                    myEntity.DortavoDNS = st.DortavoDNS
                Case TerminalParameter.SoftIPAddress
                    myEntity.SoftwareIPAddress = st.SoftwareIPAddress
                Case TerminalParameter.ListenPortNumber
                    myEntity.ListenPort = st.ListenPort
                Case TerminalParameter.ControlMode
                    myEntity.ControlMode = st.ControlMode
                Case TerminalParameter.AntiPassBack
                    myEntity.AntiPassBack = st.AntiPassBack
                    myEntity.AntiPassBackToleranceTime = st.AntiPassBackToleranceTime
                Case TerminalParameter.AntiDuresss
                    myEntity.AntiDuress = st.AntiDuress
                    myEntity.AntiDuressPassword = st.AntiDuressPassword
                Case TerminalParameter.NextSEMACIP
                    myEntity.NextDortavoIP = st.NextDortavoIP
                Case TerminalParameter.WebManagementPort
                    myEntity.WebManagementPort = st.WebManagementPort
            End Select

            If intPara >= cmdList.Count Then
                ShowEntity()
            End If
        End If
    End Sub
    Sub ShowEntity()
        If myEntity Is Nothing Then
            Exit Sub
        End If
        txt_TerminalID.Text = myEntity.TerminalID
        txt_DortavoIPAddress.Text = myEntity.DortavoIPAddress
        txt_DortavoSubnetMask.Text = myEntity.DortavoSubnetMask
        txt_DortavoGateway.Text = myEntity.DortavoGateway
        txt_DortavoDNS.Text = myEntity.DortavoDNS
        txt_SoftIPAddress.Text = myEntity.SoftwareIPAddress
        txt_ListenPort.Text = myEntity.ListenPort
        ' An empty value leaves the combo at -1 from ClearAll. This happens to ControlMode on
        ' non-DORTAVO models, because it is never requested.
        If Not String.IsNullOrEmpty(myEntity.ControlMode) Then
            ' The entity value is checked as a string and assigned to the index through implicit
            ' conversion, so "1" selects the second item.
            cbo_ControlMode.SelectedIndex = myEntity.ControlMode
        End If
        If Not String.IsNullOrEmpty(myEntity.AntiDuress) Then
            cbo_AntiDuress.SelectedIndex = myEntity.AntiDuress
            txt_AntiDuress_Password.Text = myEntity.AntiDuressPassword
        End If
        If Not String.IsNullOrEmpty(myEntity.AntiPassBack) Then
            cbo_AntiPassBack.SelectedIndex = myEntity.AntiPassBack
            txt_AntiPassBack_Time.Text = myEntity.AntiPassBackToleranceTime
        End If
        txt_WebManagementPort.Text = myEntity.WebManagementPort.ToString
        txt_NextDortavoIP.Text = myEntity.NextDortavoIP
    End Sub

    Public Sub GetInfo()
        ' Clearing first means a failed or partial read does not leave old values on screen.
        ClearAll()

        If Not String.IsNullOrEmpty(_ChannelID) Then
            Dim req As GetSystemParameterRequest
            Dim ea As ExecuteArgz
            If Not IsNothing(myEntity) Then
                myEntity = Nothing
            End If
            ' A fresh entity and a zero counter keep values and counts from an earlier read from
            ' mixing in.
            myEntity = New GetSystemParameterEntity
            intPara = 0
            LastSendTime = Now
            ' The timer is created on first use and re-armed later as a single 5000 ms shot.
            If CheckTimer Is Nothing Then
                CheckTimer = New Threading.Timer(New Threading.TimerCallback(AddressOf CheckTimeOut), Nothing, 5000, Timeout.Infinite)
            Else
                CheckTimer.Change(5000, Timeout.Infinite)
            End If
            For Each p As TerminalParameter In copyList
                If p = TerminalParameter.SaveConfiguration Then
                    Continue For
                End If
                req = New GetSystemParameterRequest(_TerminalID, p)
                ea = New ExecuteArgz(_ChannelID, req)
                Host.SendingQueue.Send(ea)
                ' The 10 ms pause spaces out the requests. With 12 parameters this blocks the
                ' calling thread for about 120 ms.
                Thread.Sleep(10)
            Next
        Else
            MyBox.Show(Pub.Lang.GetString("Message_Terminal_NotConnected"))
        End If
    End Sub
    Sub ClearAll()
        txt_TerminalID.Text = String.Empty
        txt_DortavoIPAddress.Text = ""
        txt_DortavoSubnetMask.Text = ""
        txt_DortavoGateway.Text = ""
        txt_DortavoDNS.Text = ""
        txt_SoftIPAddress.Text = ""
        txt_ListenPort.Text = ""
        ' -1 means no selection, and ShowEntity keeps that for values that come back empty.
        cbo_ControlMode.SelectedIndex = -1
        cbo_AntiDuress.SelectedIndex = -1
        txt_AntiDuress_Password.Text = ""
        cbo_AntiPassBack.SelectedIndex = -1
        txt_AntiPassBack_Time.Text = ""
        txt_NextDortavoIP.Text = ""
    End Sub
    ''' <summary>
    ''' Runs on a thread-pool thread when the timer fires. For example, if 10 of 12 DORTAVO replies
    ''' have arrived after 5 s, it posts the timeout message and resets the counter.
    ''' </summary>
    Public Sub CheckTimeOut(ByVal obj As Object)
        SyncLock intParaLock
            If intPara < cmdList.Count Then '表示没有收到回复指令
                ' BeginInvoke needs a window handle, so the message is skipped if the form has
                ' none.
                If Me.IsHandleCreated Then
                    Me.BeginInvoke(New EventHandler(AddressOf showStatusText), New Object() {Pub.Lang.GetString("Message_Request_TimeOut")})
                End If
                intPara = 0
            Else
            End If
        End SyncLock
    End Sub
    ''' <summary>
    ''' sender carries the already translated message string.
    ''' </summary>
    Public Sub showStatusText(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBox.Show(sender.ToString)
    End Sub
    Private Sub btn_WriterToTerminal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_WriterToTerminal.Click
        If Not String.IsNullOrEmpty(_ChannelID) Then
            ' Terminal ID must be a non-empty number and the web port a number from 1 to 65535.
            ' Other fields are sent as typed.
            If Not Pub.Verify.IsPureNumberAndNotEmptyInTextBox(txt_TerminalID) Then Exit Sub
            If Not Pub.Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(txt_WebManagementPort, 1, 65535) Then Exit Sub

            If MyBox.Show(Pub.Lang.GetString("Message_Terminal_Write_Confirm"), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
            ' The counter is reset before sending, so acknowledgements from this write start at
            ' zero.
            SyncLock intParaLock
                intPara = 0
            End SyncLock
            LastSendTime = Now
            If CheckTimer Is Nothing Then
                CheckTimer = New Threading.Timer(New Threading.TimerCallback(AddressOf CheckTimeOut), Nothing, 5000, Timeout.Infinite)
            Else
                CheckTimer.Change(5000, Timeout.Infinite)
            End If
            For Each p As TerminalParameter In copyList
                If p = TerminalParameter.SaveConfiguration Then
                    Continue For
                End If
                ' One configure request per parameter in copyList. Completion is tracked by
                ' HandleGetInfoObject, which leads to addTime.
                Dim req As New ConfigureSystemParameterRequest(_TerminalID, p)
                Select Case p
                    Case TerminalParameter.SEMACID
                        req.Value = txt_TerminalID.Text.Trim
                    Case TerminalParameter.WGReaderFormat
                    Case TerminalParameter.SEMACIPAddress
                        req.Value = txt_DortavoIPAddress.Text.Trim
                    Case TerminalParameter.DORTAVOSubnetMask
                        req.Value = txt_DortavoSubnetMask.Text.Trim
                    Case TerminalParameter.DORTAVOGateway
                        req.Value = txt_DortavoGateway.Text.Trim
                    Case TerminalParameter.SEMACDNSServer
                        req.Value = txt_DortavoDNS.Text.Trim
                    Case TerminalParameter.ControlMode
                        ' The index itself is sent, using the order set up in ini.
                        req.Value = cbo_ControlMode.SelectedIndex
                    Case TerminalParameter.ListenPortNumber
                        req.Value = txt_ListenPort.Text.Trim
                    Case TerminalParameter.AntiPassBack
                        ' The value is packed as "index|time": Enable with a time of 5 gives
                        ' "1|5". AntiDuress below uses the same form with the password.
                        req.Value = cbo_AntiPassBack.SelectedIndex & "|" & txt_AntiPassBack_Time.Text.Trim
                    Case TerminalParameter.AntiDuresss
                        req.Value = cbo_AntiDuress.SelectedIndex & "|" & txt_AntiDuress_Password.Text.Trim
                    Case TerminalParameter.Reserved
                    Case TerminalParameter.WebManagementPort
                        req.Value = txt_WebManagementPort.Text.Trim
                    Case TerminalParameter.AlarmTriggerLevel
                    Case TerminalParameter.SoftIPAddress
                        req.Value = txt_SoftIPAddress.Text.Trim
                    Case TerminalParameter.NextSEMACIP
                        req.Value = txt_NextDortavoIP.Text.Trim
                End Select

                Dim ea As New ExecuteArgz(_ChannelID, req)
                Host.SendingQueue.Send(ea)
                Thread.Sleep(10)
            Next
        Else
            MyBox.Show(Pub.Lang.GetString("Message_Terminal_NotConnected"))
        End If
    End Sub
    Sub SetLang()
        Me.Text = Pub.Lang.GetString("Form_Button_Configure")
        ' The OK button starts the write to the terminal.
        Me.btn_WriterToTerminal.Text = Pub.Lang.GetString("Form_Button_OK")
        Me.btnCancel.Text = Pub.Lang.GetString("Form_Button_Cancel")

        lbl_TerminalID.Text = Pub.Lang.GetString("Form_Terminal_TerminalID")
        lbl_IPAddress.Text = Pub.Lang.GetString("Form_Terminal_IPAddress")
        lbl_SubnetMask.Text = Pub.Lang.GetString("Form_Terminal_SubnetMask")
        lbl_Gateway.Text = Pub.Lang.GetString("Form_Terminal_Gateway")
        lbl_DNS.Text = Pub.Lang.GetString("Form_Terminal_DNSServer")
        lbl_WebManagementPort.Text = Pub.Lang.GetString("Form_Terminal_Web_ManagementPort")
        lbl_SoftIP.Text = Pub.Lang.GetString("Form_Terminal_Software_IPAddress")
        lbl_SoftPort.Text = Pub.Lang.GetString("Form_Terminal_Software_Port")
        lbl_ControlMode.Text = Pub.Lang.GetString("Form_Terminal_ControlMode")
        lbl_AntiPassBack.Text = Pub.Lang.GetString("Form_Terminal_Anti_PassBack")
        lbl_AntiPassBack_Time.Text = Pub.Lang.GetString("Form_Terminal_Anti_PassBack_Time")
        lbl_AntiDuress.Text = Pub.Lang.GetString("Form_Terminal_Anti_Duress")
        lbl_AntiDuress_Password.Text = Pub.Lang.GetString("Form_Terminal_Anti_Duress_Password")
        lbl_NextDortavoIP.Text = Pub.Lang.GetString("Form_Terminal_NextDORTAVO_IPAddress")
    End Sub
End Class
