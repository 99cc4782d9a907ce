' Reads the IP camera settings (address, port and type) from the first connected terminal in a
' list, and writes the edited values back to every connected terminal. Reading is a chain. Load
' drops disconnected terminals, subscribes HandleEntity to the service event and calls DoRead,
' which sends one request for one camera slot. Each reply passes through HandleEntity, is
' marshalled to the UI thread into InvokeDisplay, which fills that slot's controls and calls
' DoRead again. The shared counter _tmpCount picks the next slot, and once it passes cmdCount the
' Write button is enabled.
Imports Pub
Imports TaldaLia
Imports TaldaLia.Define
Imports TaldaLia.Request
Imports TaldaLia.Entity
Imports TaldaLia.Service
Public Class frm_IPCameraConfig
    ''' <summary>
    ''' Working fields reused by the load, read and write loops. They hold whatever terminal and
    ''' channel were last looked up.
    ''' </summary>
    Dim _TerminalID As Integer = 0, _ChannelID As String = String.Empty
    ''' <summary>
    ''' Number of camera slots read and written: 8 for DORTAVO, and 1 for every other model.
    ''' </summary>
    Dim cmdCount As Integer = 8
    Dim ModelType As LorrilorDefine.ModelType
    ''' <summary>
    ''' Holds the caller's list object itself, so the removals in the load handler also change the
    ''' caller's list.
    ''' </summary>
    Dim TIDList As List(Of Integer)

    Public Sub New(ByVal TerminalIDList As List(Of Integer), ByVal ModelType As LorrilorDefine.ModelType)
        ' This call is required by the designer.
        InitializeComponent()
        TIDList = TerminalIDList
        Me.ModelType = ModelType
        Formator.FormatForm(Me)

        ' Other models only use slot 1, so the panel holding the controls for slots 2 to 8 is
        ' disabled.
        Select Case Me.ModelType
            Case LorrilorDefine.ModelType.DORTAVO
                cmdCount = 8
            Case Else
                cmdCount = 1
                pnl_2_8.Enabled = False
        End Select
        
        ' Add any initialization after the InitializeComponent() call.
        SetLang()
    End Sub

    Private Sub frm_IPCameraConfig_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Unsubscribes so the shared service event stops calling into this form once it is closed.
        RemoveHandler Service.Events.OnEntityDataArrivalEvent, AddressOf Me.HandleEntity
    End Sub

    ''' <summary>
    ''' 1-based slot number of the read in progress. It is reset on load and advanced by each DoRead
    ''' call.
    ''' </summary>
    Dim _tmpCount As Integer = 0
    Private Sub frm_IPCameraConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Show()
        _tmpCount = 0
        ' Write stays disabled until the read chain has gone past the last slot.
        btn_Write.Enabled = False
        ' Walks backwards and drops every terminal that has no channel, so the first one left is
        ' connected. Any that disconnect later are skipped again when writing.
        For i As Integer = TIDList.Count - 1 To 0 Step -1
            _ChannelID = Terminal.GetChannelID(TIDList(i))
            If String.IsNullOrEmpty(_ChannelID) Then
                TIDList.RemoveAt(i)
            End If
        Next
        ' With no connected terminal, no reads are sent and Write stays disabled.
        If TIDList.Count = 0 Then
            btn_Write.Enabled = False
            MyBox.Show(Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' Removing before adding keeps a second load from registering the handler twice. A
            ' double registration would handle each reply twice and skip slots.
            RemoveHandler Service.Events.OnEntityDataArrivalEvent, AddressOf Me.HandleEntity
            AddHandler Service.Events.OnEntityDataArrivalEvent, AddressOf Me.HandleEntity

            ' Starts the chain with slot 1.
            DoRead()
        End If

    End Sub


    ''' <summary>
    ''' Increments first, then checks. With cmdCount 8, calls 1 to 8 request slots 1 to 8 and the
    ''' ninth call only enables Write. With cmdCount 1, the second call enables it.
    ''' </summary>
    Public Sub DoRead()
        _tmpCount += 1
        If _tmpCount > cmdCount Then
            btn_Write.Enabled = True
            Return
        End If

        ' Reads always come from the first remaining terminal. Its channel is looked up again for
        ' each slot.
        _ChannelID = Terminal.GetChannelID(TIDList(0))

        Dim request As New GetSystemParameterRequest(TIDList(0), ConfigureSystemParameterRequest.ParameterType.IPCameraIP)
        ' The slot number travels with the request, and InvokeDisplay uses the IPCameraIndex in
        ' the reply to choose which row of controls to fill.
        request.IPCameraIndex = _tmpCount
        Dim Ea As New ExecuteArgz(_ChannelID, request)
        Dim cmd As New ExecuteOneCommand(Ea)
        ' No result is taken here; the reply arrives later through HandleEntity.
        cmd.Send()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread via BeginInvoke. The sender is the ExecuteArgz carrying the reply
    ''' entity.
    ''' </summary>
    Public Sub InvokeDisplay(sender As Object, e As EventArgs)
        Try

            Dim Ea As ExecuteArgz = DirectCast(sender, ExecuteArgz), entity As IEntity = Ea.CallbackEntity
            Select Case Ea.CommandType
                Case CommandType.GetSystemParameter
                    Dim gspe As GetSystemParameterEntity = CType(entity, GetSystemParameterEntity)
                    ' An index outside 1 to 8 updates no controls, but the chain still advances.
                    If gspe.IPCameraIndex = 1 Then

                        txt_IP1.Text = gspe.IPCameraIP
                        txt_Port1.Text = gspe.IPCameraPort
                        ' The camera type number is used directly as the combo index. A value the
                        ' combo cannot accept throws, shows the error box and skips DoRead, so the
                        ' chain stops and Write stays disabled.
                        cbo_Type1.SelectedIndex = gspe.IPCameraType

                    ElseIf gspe.IPCameraIndex = 2 Then

                        txt_IP2.Text = gspe.IPCameraIP
                        txt_Port2.Text = gspe.IPCameraPort
                        cbo_Type2.SelectedIndex = gspe.IPCameraType

                    ElseIf gspe.IPCameraIndex = 3 Then

                        txt_IP3.Text = gspe.IPCameraIP
                        txt_Port3.Text = gspe.IPCameraPort
                        cbo_Type3.SelectedIndex = gspe.IPCameraType

                    ElseIf gspe.IPCameraIndex = 4 Then

                        txt_IP4.Text = gspe.IPCameraIP
                        txt_Port4.Text = gspe.IPCameraPort
                        cbo_Type4.SelectedIndex = gspe.IPCameraType

                    ElseIf gspe.IPCameraIndex = 5 Then

                        txt_IP5.Text = gspe.IPCameraIP
                        txt_Port5.Text = gspe.IPCameraPort
                        cbo_Type5.SelectedIndex = gspe.IPCameraType

                    ElseIf gspe.IPCameraIndex = 6 Then

                        txt_IP6.Text = gspe.IPCameraIP
                        txt_Port6.Text = gspe.IPCameraPort
                        cbo_Type6.SelectedIndex = gspe.IPCameraType

                    ElseIf gspe.IPCameraIndex = 7 Then

                        txt_IP7.Text = gspe.IPCameraIP
                        txt_Port7.Text = gspe.IPCameraPort
                        cbo_Type7.SelectedIndex = gspe.IPCameraType

                    ElseIf gspe.IPCameraIndex = 8 Then

                        txt_IP8.Text = gspe.IPCameraIP
                        txt_Port8.Text = gspe.IPCameraPort
                        cbo_Type8.SelectedIndex = gspe.IPCameraType

                    End If
                    ' Only GetSystemParameter replies advance the read chain;
                    ' ConfigureSystemParameter replies are ignored here.
                    DoRead()
                Case CommandType.ConfigureSystemParameter
            End Select
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub HandleEntity(ByVal Ea As Service.ExecuteArgz)
        Try
            ' Filters the shared event down to the two command types this form uses. A reply
            ' without a callback entity is dropped, so it never advances the chain.
            If Ea.CommandType = CommandType.GetSystemParameter OrElse Ea.CommandType = CommandType.ConfigureSystemParameter Then


                If Not IsNothing(Ea.CallbackEntity) Then
                    ' Posts the work to the form's UI thread, passing the ExecuteArgz as the
                    ' sender InvokeDisplay expects.
                    Me.BeginInvoke(New EventHandler(AddressOf InvokeDisplay), New Object() {Ea, EventArgs.Empty})
                End If
            End If
        Catch ex As Exception
            MyBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btn_Write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Write.Click
        Try

            Dim EaList As New List(Of ExecuteArgz), Form As Form, tmp As ConfigureSystemParameterRequest
            ' Each terminal's channel is checked again, because a terminal connected at load may
            ' have dropped since.
            For i = 0 To TIDList.Count - 1
                _TerminalID = TIDList(i)
                _ChannelID = Terminal.GetChannelID(_TerminalID)
                If String.IsNullOrEmpty(_ChannelID) Then
                    Continue For
                End If
                Select Case Me.ModelType
                    Case LorrilorDefine.ModelType.DORTAVO
                        tmp = New ConfigureSystemParameterRequest(_TerminalID, ConfigureSystemParameterRequest.ParameterType.IPCameraIP)
                        ' Value format is slot|IP|port|type. For example, slot 1 with port text "
                        ' 0080 " and type index 2 gives "1|" plus the trimmed IP plus "|80|2". A
                        ' non-numeric port makes CInt throw, so nothing is sent and the form stays
                        ' open.
                        tmp.Value = "1|" & txt_IP1.Text.Trim & "|" & CInt(txt_Port1.Text.Trim) & "|" & cbo_Type1.SelectedIndex.ToString()
                        EaList.Add(New Service.ExecuteArgz(_ChannelID, tmp))

                        tmp = New ConfigureSystemParameterRequest(_TerminalID, ConfigureSystemParameterRequest.ParameterType.IPCameraIP)
                        tmp.Value = "2|" & txt_IP2.Text.Trim & "|" & CInt(txt_Port2.Text.Trim) & "|" & cbo_Type2.SelectedIndex.ToString()
                        EaList.Add(New Service.ExecuteArgz(_ChannelID, tmp))

                        tmp = New ConfigureSystemParameterRequest(_TerminalID, ConfigureSystemParameterRequest.ParameterType.IPCameraIP)
                        tmp.Value = "3|" & txt_IP3.Text.Trim & "|" & CInt(txt_Port3.Text.Trim) & "|" & cbo_Type3.SelectedIndex.ToString()
                        EaList.Add(New Service.ExecuteArgz(_ChannelID, tmp))

                        tmp = New ConfigureSystemParameterRequest(_TerminalID, ConfigureSystemParameterRequest.ParameterType.IPCameraIP)
                        tmp.Value = "4|" & txt_IP4.Text.Trim & "|" & CInt(txt_Port4.Text.Trim) & "|" & cbo_Type4.SelectedIndex.ToString()
                        EaList.Add(New Service.ExecuteArgz(_ChannelID, tmp))

                        tmp = New ConfigureSystemParameterRequest(_TerminalID, ConfigureSystemParameterRequest.ParameterType.IPCameraIP)
                        tmp.Value = "5|" & txt_IP5.Text.Trim & "|" & CInt(txt_Port5.Text.Trim) & "|" & cbo_Type5.SelectedIndex.ToString()
                        EaList.Add(New Service.ExecuteArgz(_ChannelID, tmp))

                        tmp = New ConfigureSystemParameterRequest(_TerminalID, ConfigureSystemParameterRequest.ParameterType.IPCameraIP)
                        tmp.Value = "6|" & txt_IP6.Text.Trim & "|" & CInt(txt_Port6.Text.Trim) & "|" & cbo_Type6.SelectedIndex.ToString()
                        EaList.Add(New Service.ExecuteArgz(_ChannelID, tmp))

                        tmp = New ConfigureSystemParameterRequest(_TerminalID, ConfigureSystemParameterRequest.ParameterType.IPCameraIP)
                        tmp.Value = "7|" & txt_IP7.Text.Trim & "|" & CInt(txt_Port7.Text.Trim) & "|" & cbo_Type7.SelectedIndex.ToString()
                        EaList.Add(New Service.ExecuteArgz(_ChannelID, tmp))

                        tmp = New ConfigureSystemParameterRequest(_TerminalID, ConfigureSystemParameterRequest.ParameterType.IPCameraIP)
                        tmp.Value = "8|" & txt_IP8.Text.Trim & "|" & CInt(txt_Port8.Text.Trim) & "|" & cbo_Type8.SelectedIndex.ToString()
                        EaList.Add(New Service.ExecuteArgz(_ChannelID, tmp))
                    ' Other models write only slot 1, matching the single slot they read.
                    Case Else
                        tmp = New ConfigureSystemParameterRequest(_TerminalID, ConfigureSystemParameterRequest.ParameterType.IPCameraIP)
                        tmp.Value = "1|" & txt_IP1.Text.Trim & "|" & CInt(txt_Port1.Text.Trim) & "|" & cbo_Type1.SelectedIndex.ToString()
                        EaList.Add(New Service.ExecuteArgz(_ChannelID, tmp))
                End Select
            Next
            ' All requests for all terminals are collected first and then handed to one executor
            ' dialog. This form closes once that dialog is dismissed.
            Form = Executor.CreateForm(EaList, Nothing, "")
            Form.ShowDialog()
            Form.Dispose()
            Me.Close()

        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Fills the title, column labels and button captions from the language resources.
    ''' </summary>
    Public Sub SetLang()
        Me.Text = Lang.GetString("Form_IPCameraSetting_Title")
        lbl_CameraIP.Text = Lang.GetString("Form_IPCameraSetting_CameraIP")
        lbl_Port.Text = Lang.GetString("Form_IPCameraSetting_CameraPort")
        lbl_Type.Text = Lang.GetString("Form_IPCameraSetting_CameraType")

        Me.btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
        Me.btn_Write.Text = Lang.GetString("Form_Button_OK")
    End Sub
End Class
