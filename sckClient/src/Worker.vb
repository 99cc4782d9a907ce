Imports Defpub
Friend Class Worker
    Private _ChannelID As String = String.Empty
    Public WorkSocket As System.Net.Sockets.Socket = Nothing
    Private _TerminalID As Integer = 0
#Region " Construction "
    Public Sub New()
    End Sub
    Public Sub New(IsChannel As Boolean)
        If CheckTimer Is Nothing Then CheckTimer = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf CheckConnection), "", TimerInterval, TimerInterval)
        LastArrivalTime = Now
    End Sub
#End Region
#Region " Receive "
    Public Sub ReadCallback(ByVal ar As IAsyncResult)
        Try
            Dim state As StateObject = CType(ar.AsyncState, StateObject)
            Dim handler As Net.Sockets.Socket = state.workSocket
            Dim read As Integer = Handler.EndReceive(ar)
            If read > 0 Then
                LastArrivalTime = Now
                Try
                    If read > 10 AndAlso state.Buffer(0) = &H7 AndAlso state.Buffer(1) = &H3 Then
                        Dim RecLen = defpub.Tools.GetDefinedLength(state.Buffer)
                        If read = RecLen Then
                            If state.Buffer(RecLen - 1) = &H4 Then
                                Dim Tmp(RecLen - 1) As Byte
                                Array.Copy(state.Buffer, Tmp, RecLen)
                                If Tools.CheckSum(Tmp) Then
                                    System.Threading.ThreadPool.QueueUserWorkItem(AddressOf GenerateEntity, Tmp)
                                    GoTo BeginRead
                                End If
                            End If
                        ElseIf read > RecLen Then
                            Dim Tmp(read - 1) As Byte
                            Array.Copy(state.Buffer, Tmp, read)
                            SplitData(Tmp)
                            If Tmp Is Nothing Then GoTo BeginRead
                            read = Tmp.Length
                            Array.Copy(Tmp, state.Buffer, read)
                        End If
                    End If
                    If RecAmount = 0 Then
                        If read >= 6 Then
                            If state.Buffer(0) = &H7 AndAlso state.Buffer(1) = &H3 Then
                                SendLength = defpub.Tools.GetDefinedLength(state.Buffer)
                                If SendLength = read Then
                                    If state.Buffer(SendLength - 1) = &H4 Then
                                        Dim Tmp(SendLength - 1) As Byte
                                        Array.Copy(state.Buffer, Tmp, SendLength)
                                        If Tools.CheckSum(Tmp) Then
                                            System.Threading.ThreadPool.QueueUserWorkItem(AddressOf GenerateEntity, Tmp)
                                        End If
                                    End If
                                ElseIf SendLength > read Then
                                    ReDim RecBytes(read - 1)
                                    Array.Copy(state.Buffer, RecBytes, read)
                                    RecAmount = read
                                Else
                                    Dim Tmp(read - 1) As Byte
                                    Array.Copy(state.Buffer, Tmp, read)
                                    SplitData(Tmp)
                                    If Tmp Is Nothing Then GoTo BeginRead
                                    RecAmount = Tmp.Length
                                    ReDim RecBytes(RecAmount - 1)
                                    Array.Copy(Tmp, RecBytes, RecAmount)
                                End If
                            Else

                            End If
                        Else
                            ReDim RecBytes(read - 1)
                            Array.Copy(state.Buffer, RecBytes, read)
                            RecAmount = read
                        End If
                    Else
                        If RecBytes.Length < RecAmount + read Then ReDim Preserve RecBytes(RecAmount + read - 1)
                        Array.Copy(state.Buffer, 0, RecBytes, RecAmount, read)
                        If RecAmount < 6 Then
                            RecAmount += read
                            If RecAmount >= 6 Then
                                SendLength = defpub.Tools.GetDefinedLength(RecBytes)
                            End If
                        Else
                            RecAmount += read
                        End If
                        If RecAmount = SendLength Then
                            RecAmount = 0
                            If RecBytes(SendLength - 1) = &H4 Then
                                Dim Tmp(SendLength - 1) As Byte
                                Array.Copy(RecBytes, Tmp, SendLength)
                                If Tools.CheckSum(Tmp) Then
                                    System.Threading.ThreadPool.QueueUserWorkItem(AddressOf GenerateEntity, Tmp)
                                    GoTo BeginRead
                                End If
                            End If
                        ElseIf RecAmount > SendLength Then
                            Dim Tmp(RecBytes.Length - 1) As Byte
                            RecBytes.CopyTo(Tmp, 0)
                            SplitData(Tmp)
                            If Tmp Is Nothing Then
                                RecAmount = 0
                            Else
                                RecAmount = Tmp.Length
                                ReDim RecBytes(RecAmount - 1)
                                Tmp.CopyTo(RecBytes, 0)
                            End If
                        ElseIf RecAmount < SendLength Then

                        End If
                    End If
                Catch ex As Exception
                    RecAmount = 0
                End Try
BeginRead:      Array.Clear(state.Buffer, 0, state.Buffer.Length)
                Handler.BeginReceive(state.Buffer, 0, state.BufferSize, Net.Sockets.SocketFlags.None, New AsyncCallback(AddressOf ReadCallback), state)
            Else
                Current.ShutDown(ChannelID)
            End If
        Catch ex As Net.Sockets.SocketException
            Current.ShutDown(ChannelID)
        Catch ex As Exception
            Current.ShutDown(ChannelID)
        End Try
    End Sub
    Private Sub SplitData(ByRef B() As Byte)
        If B.Length >= 6 AndAlso B(0) = &H7 AndAlso B(1) = &H3 Then
            Dim ReceiveLength As Integer = defpub.Tools.GetDefinedLength(B)
            If B.Length >= ReceiveLength Then
                Dim Tmp(ReceiveLength - 1) As Byte
                Array.Copy(B, Tmp, ReceiveLength)
                If Tmp(Tmp.Length - 1) = &H4 Then
                    If Tools.CheckSum(Tmp) Then
                        System.Threading.ThreadPool.QueueUserWorkItem(AddressOf GenerateEntity, Tmp)
                    End If
                End If
                If B.Length > ReceiveLength Then
                    Dim length As Integer = B.Length - ReceiveLength
                    Dim NewTmp(length - 1) As Byte
                    Array.Copy(B, ReceiveLength, NewTmp, 0, length)
                    B = NewTmp
                    SplitData(B)
                Else
                    B = Nothing
                End If
            ElseIf B.Length >= 6 Then
                SendLength = defpub.Tools.GetDefinedLength(B)
            End If
        ElseIf B.Length >= 6 Then
            SendLength = defpub.Tools.GetDefinedLength(B)
        End If
    End Sub
    Private Sub GenerateEntity(ByVal obj As Object)
        Try
            Dim B As Byte() = CType(obj, Byte())
            If B.Length < 15 Then
                B = Nothing
                Exit Sub
            End If
            Dim Ea As New ExecuteArgz
            Ea.RemoteIPEndPoint = Me.WorkSocket.RemoteEndPoint
            Ea.CommandType = Tools.GetCommandType(B)
            If B(8) = defpub.Define.ResultCode.Success Then
                Ea.IsCompleted = True
            Else
                Ea.IsCompleted = False
                Ea.ErrorMessage = defpub.Tools.GetResultString(B(8))
            End If
            Dim Len = B.Length
            Select Case Ea.CommandType
                Case defpub.Define.CommandType.serverKeepAlive
                    Dim B_KeepAlive = CType(GetEntity.GetOneEntity(B), Defpub.Entity.ServerKeepAlive)
                    Tunnel.DataHolder.FingerSize = B_KeepAlive.FingerprintSize
                    Exit Sub
                Case defpub.Define.CommandType.doorLog
                    Dim cc = CType(GetEntity.GetOneEntity(B), Defpub.Entity.DoorLog)
                    Dim v As New TaldaLia.Entity.DoorLogEntity
                    v.LogIndex = cc.LogIndex
                    v.EntryDate = cc.EntryDate
                    v.UserID = cc.UserID
                    v.InOutIndication = cc.InOutIndication
                    v.InOutIndicationInt32 = cc.InOutIndicationInt32
                    v.VerificationSource = cc.VerificationSource
                    v.VerificationSourceInt32 = cc.VerificationSourceInt32
                    v.EventAlarmCode = cc.EventAlarmCode
                    v.EventAlarmCodeInt32 = cc.EventAlarmCodeInt32
                    v.DoorNo = CType(cc.DoorNo, TaldaLia.Define.DoorNo)
                    v.TerminalID = cc.TerminalID
                    v.EmployeeID = cc.EmployeeID
                    v.UserName = cc.UserName
                    v.CardNo = cc.CardNo
                    v.Department = cc.Department
                    v.DoorName = cc.DoorName
                    TaldaLia.Service.Events.RaiseDoorlogRealtimeTransaction(v)
                    Exit Sub
                Case defpub.Define.CommandType.imageLog
                    Dim cc = CType(GetEntity.GetOneEntity(B), Defpub.Entity.ImageLog)
                    Dim v As New TaldaLia.Entity.IPCameraCapturedInJPEGEntity
                    v.UserName = cc.UserName
                    v.UserID = cc.UserID
                    v.Sex = cc.Sex
                    v.Department = cc.Department
                    v.EmployeeID = cc.EmployeeID
                    v.CardNo = cc.CardNo
                    v.DoorName = cc.DoorName
                    v.DoorNo = CType(cc.DoorNo, TaldaLia.Define.DoorNo)
                    v.LogIndex = cc.LogIndex
                    v.EntryDate = cc.EntryDate
                    v.CapturedImage = cc.CapturedImage
                    v.CapturedImageBytes = cc.CapturedImageBytes
                    v.Photo = cc.Photo
                    v.PhotoBytes = cc.PhotoBytes
                    v.InOutIndication = cc.InOutIndication
                    v.InOutIndicationInt32 = cc.InOutIndicationInt32
                    v.VerificationSource = cc.VerificationSource
                    v.VerificationSourceInt32 = cc.VerificationSourceInt32
                    v.EventAlarmCode = cc.EventAlarmCode
                    v.EventAlarmCodeInt32 = cc.EventAlarmCodeInt32
                    v.ImagePath = cc.ImagePath
                    v.TerminalID = cc.TerminalID
                    TaldaLia.Service.Events.RaiseImagelogRealtimeTransaction(v)
                    Exit Sub
                Case defpub.Define.CommandType.terminalDataTransfer
                    Try
                        Dim B_Transfer = CType(GetEntity.GetOneEntity(B), Defpub.Entity.TerminalDataTransfer)
                        TaldaLia.Service.DataCarrier.DoArrival(B_Transfer.Value)
                    Catch exp As Exception
                        Ea.CallbackEntity = Nothing
                        Ea.IsCompleted = False
                        Ea.ErrorMessage = exp.Message
                        Events.RaiseClientEntityArrival(Ea)
                    End Try
                    Exit Sub
                Case defpub.Define.CommandType.logout
                    Current.ShutDown(ChannelID)
                    Exit Sub
                Case defpub.Define.CommandType.GetTerminalList
                    Dim v = CType(GetEntity.GetOneEntity(B), Defpub.Entity.GetTerminalList)
                    Events.RaiseTerminalListArrival(v.TerminalList)
                    Exit Sub
                Case defpub.Define.CommandType.GetDoorStatusList
                    Dim v = CType(GetEntity.GetOneEntity(B), Defpub.Entity.GetDoorStatusList)
                    Events.RaiseDoorStatusChanged(v.DoorStatusList)
                    Exit Sub
                Case defpub.Define.CommandType.TerminalConnected
                    Dim cc = CType(GetEntity.GetOneEntity(B), Defpub.Entity.Terminal)
                    Dim v As New TaldaLia.Entity.TerminalEntity
                    v.ChannelID = cc.ChannelID
                    v.TerminalID = cc.TerminalID
                    v.Port = cc.Port
                    v.SerialNo = cc.SerialNo
                    v.ModelName = cc.ModelName
                    v.MacAddress = cc.MacAddress
                    v.FirmwareVersion = cc.FirmwareVersion
                    v.IPAddress = cc.IPAddress
                    v.ModelID = cc.ModelID
                    Events.RaiseTerminalConnected(cc)
                    TaldaLia.Service.DataCarrier.DoTerminalConnected(v)
                    Exit Sub
                Case defpub.Define.CommandType.TerminalDisConnected
                    Dim x = CType(GetEntity.GetOneEntity(B), Defpub.Entity.Terminal)
                    Dim v As New TaldaLia.Entity.TerminalEntity
                    v.ChannelID = x.ChannelID
                    v.TerminalID = x.TerminalID
                    Events.RaiseTerminalDisconnected(x)
                    TaldaLia.Service.DataCarrier.DoTerminalDisConnected(v)
                    Exit Sub
                Case defpub.Define.CommandType.GetZoneManagementStatus
                    Dim req = CType(GetEntity.GetOneEntity(B), Defpub.Entity.ZoneManagementStatus)
                    Tunnel.DataHolder.IsZoneManagementEnabled = req.IsZoneEnabled
                    Exit Sub
                Case defpub.Define.CommandType.GetFingerSize
                    Dim req = CType(GetEntity.GetOneEntity(B), Defpub.Entity.Fingerprint)
                    Tunnel.DataHolder.FingerSize = req.FingerprintSize
                    Exit Sub
                Case defpub.Define.CommandType.getServerSetting
                    Dim req = CType(GetEntity.GetOneEntity(B), Defpub.Entity.ServerSetting)
                    If req.IncludeTerminalGroupCanceled Then
                        TaldaLia.Settings.GroupCanceled = req.TerminalGroupCanceled
                    End If
                    Exit Sub
                Case Else

            End Select
            If Ea.IsCompleted Then
                Try
                    If B.Length > 15 Then Ea.CallbackEntity = CType(GetEntity.GetOneEntity(B), Defpub.iEntity)
                Catch exp As Exception
                    Ea.CallbackEntity = Nothing
                    Ea.IsCompleted = False
                    Ea.ErrorMessage = exp.Message
                End Try
            End If
            Events.RaiseClientEntityArrival(Ea)
        Catch ex As Exception
        End Try
    End Sub
#End Region
#Region " Send "
    Friend Sub Send(ByVal B As Byte())
        If B Is Nothing Then Throw New ArgumentNullException
        Try
            WorkSocket.BeginSend(B, 0, B.Length, Net.Sockets.SocketFlags.None, AddressOf SendCallback, WorkSocket)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub SendCallback(ByVal ar As IAsyncResult)
        Try
            Dim handler As Net.Sockets.Socket = CType(ar.AsyncState, Net.Sockets.Socket)
            Dim bytesSent As Integer = handler.EndSend(ar)
            LastArrivalTime = Now
        Catch ex As Exception

        End Try
    End Sub
#End Region
#Region " Check Connection "
    Private LastArrivalTime As Date
    Private CheckTimer As Threading.Timer
    Private ReadOnly WaitTime As Integer = 14
    Private ReadOnly TimerInterval As Integer = 16000
    Private RecBytes() As Byte
    Private RecAmount As Integer = 0
    Private SendLength As Integer = 0

    Private Sub CheckConnection(ByVal ob As Object)
        If DateDiff(DateInterval.Second, LastArrivalTime, Now) >= WaitTime Then
            Dim B = defpub.Tools.GetBytes(defpub.Define.CommandType.clientKeepAlive, Me.KeepAliveCheckRequest)
            Send(B)
        End If
    End Sub
    Public ReadOnly Property KeepAliveCheckRequest As Defpub.Entity.ClientKeepAlive
        Get
            Return defpub.Entity.ClientKeepAlive.GetInstance
        End Get
    End Property
#End Region
#Region " Methods "
    Public Sub Dispose()
        Try
            If Not IsNothing(WorkSocket) Then
                Try
                    WorkSocket.Shutdown(Net.Sockets.SocketShutdown.Both)
                Catch ex As Exception
                End Try
                WorkSocket.Close()
                WorkSocket = Nothing
            End If
        Catch ex As Exception

        End Try
        If Not CheckTimer Is Nothing Then
            Try
                CheckTimer.Dispose()
            Catch ex As Exception

            End Try
            CheckTimer = Nothing
        End If
    End Sub
#End Region


    Public Property TerminalID As Integer
        Get
            Return _TerminalID
        End Get
        Set(value As Integer)
            _TerminalID = value
        End Set
    End Property


    Public Property ChannelID As String
        Get
            Return _ChannelID
        End Get
        Set(value As String)
            _ChannelID = value
        End Set
    End Property
End Class
