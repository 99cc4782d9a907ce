Imports System.Net.Sockets
Imports System.Threading

Namespace Service
    Friend Class Worker


#Region "Class Member Declarations"
        Private _ChannelID As String = String.Empty
        Private _TerminalID As Int32 = 0


        Private LastArrivalTime As DateTime
        Private CheckTimer As System.Threading.Timer

        Private _KeepAliveCheckRequest As Request.KeepAliveCheckRequest = Nothing

        Private _DoorController As DoorControllerClass = Nothing
        Friend ModelType As Define.ModelType = Define.ModelType.Unkown
        Public ModelID As Int32 = 0
        Private IsClosed As Boolean = False
        Private KVCmd As Define.CommandType = Define.CommandType.KeepAliveCheck
#End Region


#Region "Constructors"


        Public Sub New(ByVal KA As Define.CommandType)
            Select Case KA
                Case Define.CommandType.KeepAliveCheck, Define.CommandType.KeepAliveCheckV2
                    KVCmd = KA
                Case Else
                    KVCmd = Define.CommandType.KeepAliveCheck
            End Select


            AddHandler ServiceModel.SelfDispose, AddressOf SelfDispose
            If CheckTimer Is Nothing Then
                CheckTimer = New System.Threading.Timer(AddressOf CheckConnection, "", 4000, 4000)
            End If
            LastArrivalTime = Now
        End Sub

        ''' <summary>
        ''' Tunnel mode (DataCarrier): no socket and no keep-alive timer; the server relays each
        ''' reply frame whole to DoArrival.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' A frame relayed by the server: checked like a received one (09 03, length, ETX,
        ''' checksum, at least 18 bytes in GenerateEntity) and turned into its event. The model of
        ''' the terminal comes from the host (DataCarrier.HostFunc), as there is no keep-alive here.
        ''' </summary>
        Public Sub DoArrival(ByVal B() As Byte)
            If B Is Nothing OrElse B.Length < 6 OrElse B(0) <> &H9 OrElse B(1) <> &H3 Then Exit Sub
            If Func.GetInt32FromBytes(B, 2, 4) <> B.Length OrElse B(B.Length - 1) <> &H4 OrElse Not Func.CheckSum(B) Then Exit Sub
            If B.Length >= 8 AndAlso DataCarrier.HostFunc IsNot Nothing Then
                ModelType = DataCarrier.HostFunc.GetModelType(Func.GetTerminalIDFromBytes(B))
                SysInfo.ModelType = ModelType
            End If
            GenerateEntity(B)
        End Sub
#End Region


        Private RecBytes() As Byte
        Private RecAmount As Int32 = 0
        Private SendLength As Int32 = 0
        Public Sub ReadCallback(ByVal ar As IAsyncResult)
            Try
                Dim state As StateObject = CType(ar.AsyncState, StateObject)
                Dim handler As Socket = state.workSocket
                Dim Amount As Int32 = handler.EndReceive(ar)
                If Amount > 0 Then
                    LastArrivalTime = Now
                    Try
                        If Amount > 10 AndAlso state.Buffer(0) = &H9 AndAlso state.Buffer(1) = &H3 Then
                            Dim SL As Int32 = Func.GetInt32FromBytes(state.Buffer, 2, 4)
                            If Amount = SL Then
                                If state.Buffer(SL - 1) = &H4 Then
                                    Dim DD(SL - 1) As Byte
                                    Array.Copy(state.Buffer, 0, DD, 0, SL)
                                    If Func.CheckSum(DD) Then
                                        ThreadPool.QueueUserWorkItem(AddressOf GenerateEntity, DD)
                                        GoTo Norm
                                    End If
                                End If
                            ElseIf Amount > SL Then
                                Dim SD(Amount - 1) As Byte
                                Array.Copy(state.Buffer, 0, SD, 0, Amount)
                                SplitData(SD)
                                If SD Is Nothing Then
                                    GoTo Norm
                                Else
                                    Amount = SD.Length
                                    Array.Copy(SD, 0, state.Buffer, 0, Amount)
                                End If
                            End If
                        End If

                        If RecAmount = 0 Then
                            If Amount >= 6 Then
                                If state.Buffer(0) = &H9 AndAlso state.Buffer(1) = &H3 Then
                                    SendLength = Func.GetInt32FromBytes(state.Buffer, 2, 4)
                                    ReDim RecBytes(Amount - 1)
                                    If SendLength = Amount Then
                                        If state.Buffer(SendLength - 1) <> &H4 Then
                                            GoTo Norm
                                        End If
                                        Dim SendBuffer(SendLength - 1) As Byte
                                        Array.Copy(state.Buffer, 0, SendBuffer, 0, SendLength)
                                        If Func.CheckSum(SendBuffer) Then
                                            ThreadPool.QueueUserWorkItem(AddressOf GenerateEntity, SendBuffer)
                                        End If
                                    ElseIf SendLength > Amount Then
                                        Array.Copy(state.Buffer, 0, RecBytes, RecAmount, Amount)
                                        RecAmount = Amount
                                    Else   'SL < Amount
                                        Dim SD(Amount - 1) As Byte
                                        Array.Copy(state.Buffer, 0, SD, 0, Amount)
                                        SplitData(SD)
                                        If SD Is Nothing Then GoTo Norm
                                        RecAmount = SD.Length
                                        ReDim RecBytes(RecAmount - 1)
                                        Array.Copy(state.Buffer, 0, RecBytes, 0, RecAmount)
Norm:
                                    End If
                                End If
                            Else
                                Dim fount As Boolean = False
                                If Amount >= 2 Then
                                    If state.Buffer(0) = &H9 AndAlso state.Buffer(1) = &H3 Then
                                        fount = True
                                    End If
                                ElseIf Amount = 1 Then
                                    If state.Buffer(0) = &H9 Then
                                        fount = True
                                    End If
                                End If
                                If fount Then
                                    ReDim RecBytes(Amount - 1)
                                    Array.Copy(state.Buffer, 0, RecBytes, 0, Amount)
                                    RecAmount = Amount
                                End If
                            End If
                        Else
                            Dim OldLength As Int32 = RecAmount + Amount
                            If RecBytes.Length < OldLength Then
                                ReDim Preserve RecBytes(OldLength - 1)
                            End If
                            Array.Copy(state.Buffer, 0, RecBytes, RecAmount, Amount)
                            If RecAmount < 6 Then
                                RecAmount += Amount
                                If RecAmount >= 6 Then
                                    If RecBytes(0) = &H9 AndAlso RecBytes(1) = &H3 Then
                                        SendLength = Func.GetInt32FromBytes(RecBytes, 2, 4)
                                    Else
                                        RecAmount = 0
                                        GoTo Norm
                                    End If
                                End If
                            Else
                                RecAmount += Amount
                            End If
                            If RecAmount = SendLength Then
                                RecAmount = 0
                                If RecBytes(SendLength - 1) = &H4 Then
                                    Dim DD(SendLength - 1) As Byte
                                    Array.Copy(RecBytes, 0, DD, 0, SendLength)
                                    If Func.CheckSum(DD) Then
                                        ThreadPool.QueueUserWorkItem(AddressOf GenerateEntity, DD)
                                    End If
                                End If
                            ElseIf RecAmount > SendLength Then
                                Dim SD(RecBytes.Length - 1) As Byte
                                RecBytes.CopyTo(SD, 0)
                                SplitData(SD)
                                If SD Is Nothing Then
                                    RecAmount = 0
                                Else
                                    RecAmount = SD.Length
                                    ReDim RecBytes(RecAmount)
                                    SD.CopyTo(RecBytes, 0)
                                End If
                            ElseIf RecAmount < SendLength Then
                                ' do nothing
                            End If
                        End If

                    Catch generateEntityEx As Exception
                        RecAmount = 0
                    End Try
                    Array.Clear(state.Buffer, 0, state.Buffer.Length)
                    handler.BeginReceive(state.Buffer, 0, state.BufferSize, SocketFlags.None, AddressOf ReadCallback, state)
                Else
                    If IsClosed = False Then
                        IsClosed = True
                        ServiceModel.ShutDown(ChannelID)
                    End If
                    Func.WriteLog("Worker.ReadCallback", "Receive:0 byte")
                End If
            Catch receiveEx As Exception
                If IsClosed = False Then
                    IsClosed = True
                    ServiceModel.ShutDown(ChannelID)
                End If
            End Try
        End Sub

        Private Sub SplitData(ByRef B() As Byte)
            If B.Length >= 6 AndAlso B(0) = &H9 AndAlso B(1) = &H3 Then
                Dim SL As Int32 = Func.GetInt32FromBytes(B, 2, 4)
                If B.Length >= SL Then
                    Dim NB(SL - 1) As Byte
                    Array.Copy(B, 0, NB, 0, SL)
                    If NB(NB.Length - 1) = &H4 AndAlso Func.CheckSum(NB) Then
                        ThreadPool.QueueUserWorkItem(AddressOf GenerateEntity, NB)
                    End If
                    If B.Length > SL Then
                        Dim CL As Int32 = B.Length - SL
                        Dim NBB(CL - 1) As Byte
                        Array.Copy(B, SL, NBB, 0, CL)
                        B = NBB
                        SplitData(B)
                    Else
                        B = Nothing
                        Exit Sub
                    End If
                ElseIf B.Length >= 6 Then
                    SendLength = Func.GetInt32FromBytes(B, 2, 4)
                    Exit Sub
                End If
            ElseIf B.Length >= 6 Then
                SendLength = Func.GetInt32FromBytes(B, 2, 4)
                Exit Sub
            End If
        End Sub

        Private Sub GenerateEntity(ByVal obj As Object)
            Try
                Dim B() As Byte = CType(obj, Byte())
                If B.Length < 18 Then
                    Func.WriteLog("Worker.GenerateEntity", "Too short bytes to generate! Bytes length:" & B.Length.ToString)
                    B = Nothing
                    Exit Sub
                End If
                Dim exargz As New ExecuteArgz
                If WorkSocket IsNot Nothing Then exargz.RemoteIPEndPoint = CType(WorkSocket.RemoteEndPoint, System.Net.IPEndPoint)
                exargz.TerminalID = Func.GetTerminalIDFromBytes(B)
                exargz.MacAddress = Func.GetMacAddressFromBytes(B)
                exargz.CommandType = Func.GetCommandType(B)
                exargz.ChannelID = ChannelID
                Select Case B(8)
                    Case Define.ResultCode.Success
                        exargz.IsCompleted = True
                    Case 3
                        If exargz.CommandType = Define.CommandType.UserDeletion Then
                            exargz.IsCompleted = True
                        Else
                            exargz.IsCompleted = False
                            exargz.ErrorMessage = Define.GetResultString(B(8), exargz.TerminalID)
                        End If
                    Case Else
                        exargz.IsCompleted = False
                        exargz.ErrorMessage = Define.GetResultString(B(8), exargz.TerminalID)
                End Select
                Try
                    Select Case exargz.CommandType
                        Case Define.CommandType.KeepAliveCheck, Define.CommandType.KeepAliveCheckV2, Define.CommandType.RealtimeTransaction, Define.CommandType.IPCameraCapturedinJPEG

                        Case Else
                            Dim CO As New CarryObject
                            CO.BytesData = B
                            CO.TerminalID = exargz.TerminalID
                            CO.Command = CInt(exargz.CommandType)
                            Events.RaiseBytesData(CO)
                    End Select
                Catch ex As Exception
                End Try
                Select Case exargz.CommandType
                    Case Define.CommandType.QueryThatAUserIDIsAlreadyAssigned
                        exargz.IsCompleted = True

                    Case Define.CommandType.QueryThatACardNoIsAlreadyAssigned
                        exargz.IsCompleted = True

                    Case Define.CommandType.RealtimeTransaction, Define.CommandType.IPCameraCapturedinJPEG
                        exargz.IsCompleted = True

                End Select
                Select Case exargz.CommandType
                    Case Define.CommandType.GetRelayStatusForDoorLock
                        DoorController.DoUpdateRelayStatus(B)
                    Case Define.CommandType.GetDoorSensorStatus
                        DoorController.DoUpdateDoorSensor(B)
                    Case Define.CommandType.KeepAliveCheck, Define.CommandType.KeepAliveCheckV2
                        Send(KeepAliveCheckRequest)
                        DoorController.DoUpdateOfKeepAlive(B)
                        Exit Sub
                    Case Define.CommandType.GetAllHoliday, Define.CommandType.RetrievingAllEntryExitLog, Define.CommandType.RetrievingAllLatestLogsOnTheDORTAVO, Define.CommandType.RetrievingAllNoneRetrievedLogsOnTheDORTAVO, _
                        Define.CommandType.RetrievingTheOldestNoneRetrievedLogsOnTheDORTAVO
                        Try
                            If exargz.IsCompleted Then
                                exargz.EntityList = GetEntity.GetEntityList(B)
                            End If
                        Catch ex As Exception
                            exargz.IsCompleted = False
                            exargz.EntityList = Nothing
                            exargz.ErrorMessage = ex.Message
                        End Try
                        Events.RaiseEntityListEvent(exargz)
                        Exit Sub

                    Case Define.CommandType.RealtimeTransaction
                        Try
                            exargz.EntityList = GetEntity.GetEntityList(B)
                        Catch ex As Exception
                            exargz.IsCompleted = False
                            exargz.EntityList = Nothing
                            exargz.ErrorMessage = ex.Message
                        End Try
                        Events.RaiseRealtimeEvents(exargz)
                        If exargz.IsCompleted = True Then
                            DoorController.DoUpdateRealtime(exargz.EntityList)
                        End If
                        Exit Sub
                    Case Define.CommandType.IPCameraCapturedinJPEG
                        Try
                            exargz.CallbackEntity = GetEntity.GetIPCameraCapturedInJPEGEntity(B, ModelType)
                        Catch ex As Exception
                            exargz.CallbackEntity = Nothing
                            exargz.IsCompleted = False
                            exargz.ErrorMessage = ex.Message
                            Func.WriteLog("Worker.GenerateEntity.0x52", ex.ToString)
                        End Try
                        Events.RaiseIPCameraCapturedInJPEGEvent(exargz)
                        Exit Sub
                    Case Define.CommandType.SystemInfo
                        Dim SI As Entity.SystemInfoEntity
                        SI = CType(GetEntity.GetOneEntity(B, SysInfo), Entity.SystemInfoEntity)
                        If Not IsNothing(SI) Then
                            _SysInfo = SI
                            _SysInfo.ModelType = ModelType
                            DoorController.SysInfo = SI
                            ServiceModel.UpdateFingerSize(TerminalID, SI.FingerprintSize)
                        End If
                        Dim Rq As New Request.SystemInfoRequest(exargz.TerminalID)
                        Send(Rq)
                        Exit Sub
                    Case Define.CommandType.TerminalSysLog
                        Try
                            exargz.CallbackEntity = GetEntity.GetOneEntity(B, SysInfo)
                        Catch ex As Exception
                            exargz.IsCompleted = False
                            exargz.CallbackEntity = Nothing
                            exargz.ErrorMessage = ex.Message
                        End Try
                        If exargz.IsCompleted = False Then
                            Dim SS As UInt32 = Func.GetUInt32FromBytes(B, 18, 4)
                            Dim Rq As New Request.SysLogRequest(exargz.TerminalID, CInt(SS))
                            Send(Rq)
                            Exit Sub
                        Else
                            Events.RaiseSyslog(exargz)
                        End If
                        Exit Sub
                    Case Define.CommandType.OffLineLogTransaction
                        Try
                            exargz.EntityList = GetEntity.GetEntityList(B)
                        Catch ex As Exception
                            exargz.IsCompleted = False
                            exargz.EntityList = Nothing
                            exargz.ErrorMessage = ex.Message
                        End Try
                        If exargz.IsCompleted = False Then
                            Dim SS As Int32 = Func.GetInt32FromBytes(B, 17, 4)
                            Dim Rq As New Request.RealtimeTransactionRequest(exargz.TerminalID, SS)
                            Send(Rq)
                            Exit Sub
                        Else
                            Events.RaiseOffLineLogEvents(exargz)
                        End If
                        Exit Sub
                End Select

                If exargz.IsCompleted Then
                    Try
                        Select Case exargz.CommandType
                            Case Define.CommandType.GetUserData
                                Select Case ModelType
                                    Case Define.ModelType.TA
                                        exargz.CallbackEntity = GetEntity.GetUserDataOfTA(B)
                                    Case Define.ModelType.AC
                                        exargz.CallbackEntity = GetEntity.GetUserDataOfAC(B)
                                    Case Else
                                        exargz.CallbackEntity = GetEntity.GetOneEntity(B, SysInfo)
                                End Select
                            Case Else
                                exargz.CallbackEntity = GetEntity.GetOneEntity(B, SysInfo)
                        End Select

                    Catch ex As Exception
                        exargz.CallbackEntity = Nothing
                        exargz.IsCompleted = False
                        exargz.ErrorMessage = ex.Message
                    End Try
                End If
                Events.RaiseCommonEvent(exargz)
                Select Case exargz.CommandType
                    Case Define.CommandType.RebootSystem
                        If exargz.IsCompleted Then
                            ServiceModel.ShutDown(ChannelID)
                            Exit Sub
                        End If
                    Case Define.CommandType.DeletingAllEntryExitLog
                        Events.RaiseClearAllDoorlogOnTerminal(exargz)
                End Select
            Catch ex As Exception
                Func.WriteLog("Worker.GenerateEntity", ex.Message)
            End Try
        End Sub

        Private Sub Send(ByVal RequestObject As IRequest)
            If RequestObject Is Nothing Then Exit Sub
            Try
                Dim b() As Byte = RequestObject.ByteData
                WorkSocket.BeginSend(b, 0, b.Length, SocketFlags.None, AddressOf SendCallback, WorkSocket)
            Catch ex As Exception
            End Try
        End Sub
        Private Sub SendCallback(ByVal ar As IAsyncResult)
            Try
                Dim handler As Socket = CType(ar.AsyncState, Socket)
                handler.EndSend(ar)
            Catch ex As Exception
            End Try
        End Sub
        Private Sub SelfDispose(ByVal Tid As Int32)
            If Tid <> TerminalID Then Exit Sub
            Dispose()
        End Sub

#Region "CheckConnection"
        Private Sub CheckConnection(ByVal ob As Object)
            On Error Resume Next
            Dim DIFF As Int32 = CType(DateDiff(DateInterval.Second, LastArrivalTime, Now), Int32)
            If DIFF > CLng(Settings.TimeOutKeepAlive) + 10 Then
                If IsClosed = False Then
                    IsClosed = True
                    ServiceModel.ShutDown(ChannelID)
                Else
                    Dispose()
                End If
            ElseIf DIFF > CLng(Settings.TimeOutKeepAlive) Then
                Dim CR As New Request.CommonRequest(TerminalID, Define.CommandType.AskingCurrentTimeAndDate)
                Send(CR)
            End If
        End Sub
#End Region

        Public Property WorkSocket() As Socket
            Get
                Return _WorkSocket
            End Get
            Set(ByVal value As Socket)
                _WorkSocket = value
            End Set
        End Property
        Public Sub Dispose()
            RemoveHandler ServiceModel.SelfDispose, AddressOf SelfDispose
            IsClosed = True
            Try
                If Not IsNothing(WorkSocket) Then
                    WorkSocket.Close()
                    WorkSocket = Nothing
                End If
            Catch disposeEx As Exception
                Func.WriteLog("Worker.Dispose", disposeEx.Message)
            End Try

            If Not CheckTimer Is Nothing Then
                Try
                    CheckTimer.Change(-1, -1)
                    CheckTimer.Dispose()
                Catch ex As Exception

                End Try
                CheckTimer = Nothing
            End If
            If Not _DoorController Is Nothing Then
                _DoorController = Nothing
            End If
        End Sub
        Public Function GetDoorStatusList(ByVal B() As Byte) As List(Of Entity.DoorStatusEntity)
            Return DoorController.GetDoorStatusListFromKeepAlive(B)
        End Function

        Public Property TerminalID() As Int32
            Get
                Return _TerminalID
            End Get
            Set(ByVal value As Int32)
                _TerminalID = value
                If Not IsNothing(_DoorController) Then
                    _DoorController.TerminalID = _TerminalID
                Else
                    _DoorController = New DoorControllerClass
                    _DoorController.TerminalID = _TerminalID
                End If
            End Set
        End Property

#Region "Standard Properties"
        Public Property ChannelID() As String
            Get
                Return _ChannelID
            End Get
            Set(ByVal value As String)
                _ChannelID = value
                DoorController.ChannelID = _ChannelID
            End Set
        End Property
        Private _WorkSocket As Socket = Nothing
        Private _SysInfo As New Entity.SystemInfoEntity
        Public ReadOnly Property SysInfo() As Entity.SystemInfoEntity
            Get
                Return _SysInfo
            End Get
        End Property

#End Region

#Region "Public Properties"
        Public ReadOnly Property KeepAliveCheckRequest() As Request.KeepAliveCheckRequest
            Get
                If _KeepAliveCheckRequest Is Nothing Then
                    _KeepAliveCheckRequest = New Request.KeepAliveCheckRequest(TerminalID, KVCmd)
                End If
                Return _KeepAliveCheckRequest
            End Get
        End Property


        Private ReadOnly Property DoorController() As DoorControllerClass
            Get
                If _DoorController Is Nothing Then
                    _DoorController = New DoorControllerClass
                    _DoorController.TerminalID = TerminalID
                End If
                Return _DoorController
            End Get
        End Property
#End Region

        Private Class DoorControllerClass
            Public TerminalID As Int32
            Public ChannelID As String = String.Empty
            Public SysInfo As New Entity.SystemInfoEntity

            Friend Function GetDoorStatusListFromKeepAlive(ByVal B() As Byte) As List(Of Entity.DoorStatusEntity)
                Dim DSL As New List(Of Entity.DoorStatusEntity)
                If B.Length < 80 Then Return DSL
                Dim I As Int32 = 0
                Dim DS As Entity.DoorStatusEntity
                Do
                    DS = New Entity.DoorStatusEntity
                    DS.TerminalID = TerminalID
                    DS.DoorNo = I + 1
                    DS.DoorSensorStatus = CType(B(44 + I), Entity.DoorStatusEntity.DoorSensorType)
                    DS.DoorSensorStatusString = Define.GetDoorSensorStatusString(CInt(DS.DoorSensorStatus))
                    DS.SecurityStatus = CType(B(52 + I), Entity.DoorStatusEntity.SecurityType)
                    DS.SecurityStatusString = Define.GetSecurityStatusString(CInt(DS.SecurityStatus))
                    Select Case DS.DoorSensorStatus
                        Case Entity.DoorStatusEntity.DoorSensorType.NoResponse
                            DS.BF50AliveStatus = Entity.DoorStatusEntity.BF50AliveType.NoResponse
                        Case Else
                            DS.BF50AliveStatus = CType(B(60 + I), Entity.DoorStatusEntity.BF50AliveType)
                    End Select
                    Select Case B(16)
                        Case &H0, &H1, &H2, &HA, &HB, &HC, &HD
                            Select Case DS.DoorNo
                                Case 1, 2
                                    Select Case DS.BF50AliveStatus
                                        Case Entity.DoorStatusEntity.BF50AliveType.NoResponse
                                            DS.Alive = Entity.DoorStatusEntity.AliveStatus.NoResponse
                                        Case Else
                                            DS.Alive = Entity.DoorStatusEntity.AliveStatus.OnLine
                                    End Select
                                Case Else
                                    Select Case DS.BF50AliveStatus
                                        Case Entity.DoorStatusEntity.BF50AliveType.NotFound
                                            DS.Alive = Entity.DoorStatusEntity.AliveStatus.OffLine
                                        Case Entity.DoorStatusEntity.BF50AliveType.NoResponse
                                            DS.Alive = Entity.DoorStatusEntity.AliveStatus.NoResponse
                                        Case Else
                                            DS.Alive = Entity.DoorStatusEntity.AliveStatus.OnLine
                                    End Select
                            End Select
                        Case &H22, &H23, &H32, &H33
                            Select Case DS.DoorNo
                                Case 1
                                    DS.Alive = Entity.DoorStatusEntity.AliveStatus.OnLine
                                Case Else
                                    Select Case DS.BF50AliveStatus
                                        Case Entity.DoorStatusEntity.BF50AliveType.NotFound
                                            DS.Alive = Entity.DoorStatusEntity.AliveStatus.OffLine
                                        Case Entity.DoorStatusEntity.BF50AliveType.NoResponse
                                            DS.Alive = Entity.DoorStatusEntity.AliveStatus.NoResponse
                                        Case Else
                                            DS.Alive = Entity.DoorStatusEntity.AliveStatus.OnLine
                                    End Select
                            End Select
                        Case &HF
                            Select Case DS.DoorNo
                                Case 1, 2
                                    DS.Alive = Entity.DoorStatusEntity.AliveStatus.OnLine
                                Case Else
                                    DS.Alive = Entity.DoorStatusEntity.AliveStatus.OffLine
                            End Select
                        Case 16
                            Select Case DS.DoorNo
                                Case 1, 2, 3, 4
                                    DS.Alive = Entity.DoorStatusEntity.AliveStatus.OnLine
                                Case Else
                                    DS.Alive = Entity.DoorStatusEntity.AliveStatus.OffLine
                            End Select
                        Case Else
                            If DS.DoorNo = 1 Then
                                DS.Alive = Entity.DoorStatusEntity.AliveStatus.OnLine
                            Else
                                Select Case DS.BF50AliveStatus
                                    Case Entity.DoorStatusEntity.BF50AliveType.NotFound
                                        DS.Alive = Entity.DoorStatusEntity.AliveStatus.OffLine
                                    Case Entity.DoorStatusEntity.BF50AliveType.NoResponse
                                        DS.Alive = Entity.DoorStatusEntity.AliveStatus.NoResponse
                                    Case Else
                                        DS.Alive = Entity.DoorStatusEntity.AliveStatus.OnLine
                                End Select
                            End If
                    End Select
                    DS.BF50AliveStatusString = Define.GetBF50AliveStatusString(CInt(DS.BF50AliveStatus), SysInfo)
                    DSL.Add(DS)
                    I += 1
                Loop Until I > 7
                Return DSL
            End Function

            Public Sub DoUpdateOfKeepAlive(ByVal B() As Byte)
                Dim Modified As Boolean = False
                Dim NEWLST As List(Of Entity.DoorStatusEntity) = GetDoorStatusListFromKeepAlive(B)
                If Not ServiceModel.doorCollection.ContainsKey(TerminalID) Then
                    SyncLock ServiceModel.doorCollection
                        ServiceModel.doorCollection.Add(TerminalID, NEWLST)
                    End SyncLock
                    Modified = True
                Else
                    Dim ds As Entity.DoorStatusEntity
                    For I As Int32 = 0 To NEWLST.Count - 1
                        ds = NEWLST(I)
                        If Not ds.EqualTo(ServiceModel.doorCollection.Item(TerminalID)(I)) Then
                            SyncLock ServiceModel.doorCollection
                                ServiceModel.doorCollection.Item(TerminalID)(I) = NEWLST(I)
                            End SyncLock
                            Modified = True
                        End If
                    Next
                End If
                If Modified Then Events.RaiseDoorStatusEvents(TerminalID)
            End Sub

            Public Sub DoUpdateRelayStatus(ByVal B() As Byte)
                Select Case B.Length
                    Case 19
                        If ServiceModel.doorCollection.ContainsKey(TerminalID) Then
                            SyncLock ServiceModel.doorCollection
                                For Each r As Entity.DoorStatusEntity In ServiceModel.doorCollection.Item(TerminalID)
                                    If r.DoorNo = 1 Then
                                        r.SecurityStatus = CType(B(16), Entity.DoorStatusEntity.SecurityType)
                                        r.SecurityStatusString = Define.GetSecurityStatusString(CInt(r.SecurityStatus))
                                    End If
                                Next
                            End SyncLock
                            Events.RaiseDoorStatusEvents(TerminalID)
                            SendDoorSensorRequest()
                        End If
                    Case 26
                        If ServiceModel.doorCollection.ContainsKey(TerminalID) Then
                            SyncLock ServiceModel.doorCollection
                                For Each r As Entity.DoorStatusEntity In ServiceModel.doorCollection.Item(TerminalID)
                                    If r.DoorNo = 1 Then
                                        r.SecurityStatus = CType(B(16), Entity.DoorStatusEntity.SecurityType)
                                        r.SecurityStatusString = Define.GetSecurityStatusString(CInt(r.SecurityStatus))
                                    ElseIf r.DoorNo = 2 Then
                                        r.SecurityStatus = CType(B(17), Entity.DoorStatusEntity.SecurityType)
                                        r.SecurityStatusString = Define.GetSecurityStatusString(CInt(r.SecurityStatus))
                                    ElseIf r.DoorNo = 3 Then
                                        r.SecurityStatus = CType(B(18), Entity.DoorStatusEntity.SecurityType)
                                        r.SecurityStatusString = Define.GetSecurityStatusString(CInt(r.SecurityStatus))
                                    ElseIf r.DoorNo = 4 Then
                                        r.SecurityStatus = CType(B(19), Entity.DoorStatusEntity.SecurityType)
                                        r.SecurityStatusString = Define.GetSecurityStatusString(CInt(r.SecurityStatus))
                                    ElseIf r.DoorNo = 5 Then
                                        r.SecurityStatus = CType(B(20), Entity.DoorStatusEntity.SecurityType)
                                        r.SecurityStatusString = Define.GetSecurityStatusString(CInt(r.SecurityStatus))
                                    ElseIf r.DoorNo = 6 Then
                                        r.SecurityStatus = CType(B(21), Entity.DoorStatusEntity.SecurityType)
                                        r.SecurityStatusString = Define.GetSecurityStatusString(CInt(r.SecurityStatus))
                                    ElseIf r.DoorNo = 7 Then
                                        r.SecurityStatus = CType(B(22), Entity.DoorStatusEntity.SecurityType)
                                        r.SecurityStatusString = Define.GetSecurityStatusString(CInt(r.SecurityStatus))
                                    ElseIf r.DoorNo = 8 Then
                                        r.SecurityStatus = CType(B(23), Entity.DoorStatusEntity.SecurityType)
                                        r.SecurityStatusString = Define.GetSecurityStatusString(CInt(r.SecurityStatus))
                                    End If
                                Next
                            End SyncLock
                            Events.RaiseDoorStatusEvents(TerminalID)
                            SendDoorSensorRequest()
                        End If

                End Select
            End Sub

            Public Sub DoUpdateDoorSensor(ByVal B() As Byte)
                Select Case B.Length
                    Case 19
                        If ServiceModel.doorCollection.ContainsKey(TerminalID) Then
                            SyncLock ServiceModel.doorCollection
                                For Each r As Entity.DoorStatusEntity In ServiceModel.doorCollection.Item(TerminalID)
                                    If r.DoorNo = 1 Then
                                        r.DoorSensorStatus = CType(B(16), Entity.DoorStatusEntity.DoorSensorType)
                                        r.DoorSensorStatusString = Define.GetDoorSensorStatusString(CInt(r.DoorSensorStatus))
                                        Exit For
                                    End If
                                Next
                            End SyncLock
                            Events.RaiseDoorStatusEvents(TerminalID)
                        End If
                    Case 26
                        If ServiceModel.doorCollection.ContainsKey(TerminalID) Then
                            SyncLock ServiceModel.doorCollection
                                For Each r As Entity.DoorStatusEntity In ServiceModel.doorCollection.Item(TerminalID)
                                    If r.DoorNo = 1 Then
                                        r.DoorSensorStatus = CType(B(16), Entity.DoorStatusEntity.DoorSensorType)
                                    ElseIf r.DoorNo = 2 Then
                                        r.DoorSensorStatus = CType(B(17), Entity.DoorStatusEntity.DoorSensorType)
                                    ElseIf r.DoorNo = 3 Then
                                        r.DoorSensorStatus = CType(B(18), Entity.DoorStatusEntity.DoorSensorType)
                                    ElseIf r.DoorNo = 4 Then
                                        r.DoorSensorStatus = CType(B(19), Entity.DoorStatusEntity.DoorSensorType)
                                    ElseIf r.DoorNo = 5 Then
                                        r.DoorSensorStatus = CType(B(20), Entity.DoorStatusEntity.DoorSensorType)
                                    ElseIf r.DoorNo = 6 Then
                                        r.DoorSensorStatus = CType(B(21), Entity.DoorStatusEntity.DoorSensorType)
                                    ElseIf r.DoorNo = 7 Then
                                        r.DoorSensorStatus = CType(B(22), Entity.DoorStatusEntity.DoorSensorType)
                                    ElseIf r.DoorNo = 8 Then
                                        r.DoorSensorStatus = CType(B(23), Entity.DoorStatusEntity.DoorSensorType)
                                    End If
                                    r.DoorSensorStatusString = Define.GetDoorSensorStatusString(CInt(r.DoorSensorStatus))
                                Next
                            End SyncLock
                            Events.RaiseDoorStatusEvents(TerminalID)
                        End If
                End Select
            End Sub

            Public Sub DoUpdateRealtime(ByVal DoorLogList As List(Of IEntity))
                If DoorLogList Is Nothing Then Exit Sub
                If Not ServiceModel.doorCollection.ContainsKey(TerminalID) Then Exit Sub
                For Each RTD As Entity.DoorLogEntity In DoorLogList
                    Dim Modified As Boolean = True
                    Select Case RTD.EventAlarmCodeInt32
                        Case 3
                            SyncLock ServiceModel.doorCollection
                                For Each r As Entity.DoorStatusEntity In ServiceModel.doorCollection.Item(TerminalID)
                                    If r.DoorNo = CInt(RTD.DoorNo) Then
                                        r.SecurityStatus = Entity.DoorStatusEntity.SecurityType.ForceOpen
                                        r.SecurityStatusString = Define.GetSecurityStatusString(CInt(r.SecurityStatus))
                                        Exit For
                                    End If
                                Next
                            End SyncLock

                        Case 4
                            SyncLock ServiceModel.doorCollection
                                For Each r As Entity.DoorStatusEntity In ServiceModel.doorCollection.Item(TerminalID)
                                    If r.DoorNo = CInt(RTD.DoorNo) Then
                                        r.SecurityStatus = Entity.DoorStatusEntity.SecurityType.ForceClose
                                        r.SecurityStatusString = Define.GetSecurityStatusString(CInt(r.SecurityStatus))
                                        Exit For
                                    End If
                                Next
                            End SyncLock

                        Case 5
                            SyncLock ServiceModel.doorCollection
                                For Each r As Entity.DoorStatusEntity In ServiceModel.doorCollection.Item(TerminalID)
                                    If r.DoorNo = CInt(RTD.DoorNo) Then
                                        r.SecurityStatus = Entity.DoorStatusEntity.SecurityType.Normal
                                        r.SecurityStatusString = Define.GetSecurityStatusString(CInt(r.SecurityStatus))
                                        Exit For
                                    End If
                                Next
                            End SyncLock

                        Case 29
                            SyncLock ServiceModel.doorCollection
                                For Each r As Entity.DoorStatusEntity In ServiceModel.doorCollection.Item(TerminalID)
                                    If r.DoorNo = CInt(RTD.DoorNo) Then
                                        r.BF50AliveStatus = Entity.DoorStatusEntity.BF50AliveType.BF50Alive
                                        r.BF50AliveStatusString = Define.GetBF50AliveStatusString(CInt(r.BF50AliveStatus), SysInfo)
                                        r.Alive = Entity.DoorStatusEntity.AliveStatus.OnLine
                                        Exit For
                                    End If
                                Next
                            End SyncLock

                        Case 30
                            SyncLock ServiceModel.doorCollection
                                For Each r As Entity.DoorStatusEntity In ServiceModel.doorCollection.Item(TerminalID)
                                    If r.DoorNo = CInt(RTD.DoorNo) Then
                                        r.BF50AliveStatus = Entity.DoorStatusEntity.BF50AliveType.NoResponse
                                        r.BF50AliveStatusString = Define.GetBF50AliveStatusString(CInt(r.BF50AliveStatus), SysInfo)
                                        r.Alive = Entity.DoorStatusEntity.AliveStatus.NoResponse
                                        Exit For
                                    End If
                                Next
                            End SyncLock

                        Case 35
                            SyncLock ServiceModel.doorCollection
                                For Each r As Entity.DoorStatusEntity In ServiceModel.doorCollection.Item(TerminalID)
                                    r.SecurityStatus = Entity.DoorStatusEntity.SecurityType.ForceOpen
                                    r.SecurityStatusString = Define.GetSecurityStatusString(CInt(r.SecurityStatus))
                                Next
                            End SyncLock
                        Case &H24
                            SyncLock ServiceModel.doorCollection
                                For Each r As Entity.DoorStatusEntity In ServiceModel.doorCollection.Item(TerminalID)
                                    r.SecurityStatus = Entity.DoorStatusEntity.SecurityType.ForceClose
                                    r.SecurityStatusString = Define.GetSecurityStatusString(CInt(r.SecurityStatus))
                                Next
                            End SyncLock
                        Case 1, 2, 12, &HF, &H10, &H1F, &H20, &H27
                            Modified = False
                            SendDoorSensorRequest()
                        Case Define.OPEventLogtype.Fire, &H3C
                            Modified = False
                            SendDoorRelayRequest()
                        Case Else
                            Modified = False
                    End Select
                    If Modified Then
                        Events.RaiseDoorStatusEvents(TerminalID)
                        SendDoorSensorRequest()
                    End If
                Next
            End Sub

            Private Sub SendDoorSensorRequest()
                Dim CR As New Request.CommonRequest(TerminalID, Define.CommandType.GetDoorSensorStatus)
                Dim S As New ExecuteArgz(ChannelID, CR)
                SendingQueue.Send(S)
            End Sub

            Private Sub SendDoorRelayRequest()
                Dim CR As New Request.CommonRequest(TerminalID, Define.CommandType.GetRelayStatusForDoorLock)
                Dim S As New ExecuteArgz(ChannelID, CR)
                SendingQueue.Send(S)
            End Sub
        End Class
    End Class
End Namespace
