Imports System.Net.Sockets
Imports System.Threading
Imports TaldaLia.Func, TaldaLia.Define
Imports TaldaLia.Entity
Imports TaldaLia.Service.Events
Imports TaldaLia.Request

Namespace Service.DIO

    ''' <summary>
    ''' Handles one connected DIO device over a socket: it rebuilds frames from received chunks,
    ''' checks them and passes each one to a thread-pool work item that turns it into entities and
    ''' events. ReadCallback is the receive loop. It keeps a partial frame in RecBytes, RecAmount
    ''' and SendLength between callbacks, and uses SplitData to take complete frames off data that
    ''' holds more than one. GenerateEntity answers keep-alives, updates the shared door state in
    ''' DIOServiceModel through CheckState, and raises log, point-change or entity events. Outgoing
    ''' requests arrive through the shared DIOQueue.OnSendCommand event, filtered by MacAddress. A
    ''' 3-second timer disposes the worker once the device stays silent past
    ''' Settings.TimeOutKeepAlive.
    ''' </summary>
    Friend Class DIOWorker
        ''' <summary>
        ''' ChannelID from ChannelManagement
        ''' </summary>
        Private _ChannelID As String = String.Empty
        ''' <summary>
        ''' Terminal number used to build the keep-alive reply and the disconnect notice.
        ''' </summary>
        Private _TerminalID As Integer = 0
        ''' <summary>
        ''' Refreshed on every non-empty receive; CheckConnection compares it with Now to detect a
        ''' silent device.
        ''' </summary>
        Private LastArrivalTime As DateTime
        Private CheckTimer As Timer
        ''' <summary>
        ''' Built once on first use by KeepAliveCheckRequest and reused for every keep-alive reply.
        ''' </summary>
        Private _KeepAliveCheckRequest As DIOKeepAliveCheckRequest = Nothing
        Friend ModelType As ModelType = ModelType.Unkown
        Private IsClosed As Boolean = False
        ''' <summary>
        ''' Key used to filter the shared DIOQueue and DIOServiceModel events and to find this
        ''' device in DIOServiceModel.DoorCollectionDic.
        ''' </summary>
        Public MacAddress As String = String.Empty
        ''' <summary>
        ''' Holds the bytes of a frame that is not yet complete, carried across ReadCallback calls.
        ''' </summary>
        Dim RecBytes() As Byte

        ''' <summary>
        ''' Number of valid bytes in RecBytes; 0 means no partial frame is pending, and that selects
        ''' the first-chunk branch in ReadCallback.
        ''' </summary>
        Dim RecAmount As Integer = 0
        ''' <summary>
        ''' Declared total length of the frame being assembled, read from bytes 2 to 5 of its
        ''' header.
        ''' </summary>
        Dim SendLength As Integer = 0, _WorkSocket As Socket = Nothing
        Public Sub New()
            ' These events are shared by every worker, so each handler checks the MAC itself;
            ' Dispose must remove both handlers or the events keep calling a closed worker.
            AddHandler DIOQueue.OnSendCommand, AddressOf OnCommand
            AddHandler DIOServiceModel.CloseOldConnection, AddressOf Me.OnCloseMe
            ' The timer fires first after 3000 ms and then every 3000 ms on a pool thread.
            If CheckTimer Is Nothing Then CheckTimer = New Timer(AddressOf CheckConnection, "", 3000, 3000)
            ' Starting the silence clock here means a device that never sends anything is still
            ' dropped after the timeout.
            LastArrivalTime = Now()
        End Sub

        ''' <summary>
        ''' Receive loop. A valid frame starts with &amp;H9 &amp;H3, carries its total length in
        ''' bytes 2-5, ends with &amp;H4 and must pass CheckSum. Each chunk either completes a
        ''' frame, starts one, or holds several, and every full frame is queued to GenerateEntity.
        ''' </summary>
        Public Sub ReadCallback(ByVal ar As IAsyncResult)
            Try
                Dim state As StateObject = ar.AsyncState
                Dim handler As Socket = state.workSocket
                ' A result of 0 means the peer closed the connection; in that case no new receive
                ' is posted and the loop ends.
                Dim read As Integer = handler.EndReceive(ar)
                If read > 0 Then
                    LastArrivalTime = Now

                    Try
                        ' Fast path for a chunk that starts with a header and carries at least the
                        ' header bytes.
                        If read > 10 Then
                            If state.Buffer(0) = &H9 AndAlso state.Buffer(1) = &H3 Then
                                Dim AmountByte = GetInt32FromBytes(state.Buffer, 2, 4)
                                ' Example: a header declaring 24 and read = 24 is one whole frame
                                ' and is dispatched at once, skipping the reassembly code below.
                                If read = AmountByte Then
                                    If state.Buffer(AmountByte - 1) = &H4 Then
                                        Dim B(AmountByte - 1) As Byte
                                        Array.Copy(state.Buffer, 0, B, 0, AmountByte)
                                        If CheckSum(B) Then
                                            ThreadPool.QueueUserWorkItem(AddressOf GenerateEntity, B)
                                            Exit Try
                                        End If
                                    End If
                                ElseIf read > AmountByte Then
                                    ' The chunk is longer than its first frame. SplitData
                                    ' dispatches every whole frame and leaves only the trailing
                                    ' bytes in B.
                                    Dim B(read - 1) As Byte
                                    Array.Copy(state.Buffer, 0, B, 0, read)
                                    Call SplitData(B)
                                    ' Nothing means every byte was used by complete frames, so
                                    ' there is nothing left to buffer.
                                    If B Is Nothing Then Exit Try
                                    read = B.Length
                                    ' Leftover bytes are moved to the front of the buffer, and
                                    ' read is shrunk to match, so the reassembly code below treats
                                    ' them as a fresh chunk.
                                    Array.Copy(B, 0, state.Buffer, 0, read)
                                End If
                            End If
                        End If


                        '-------New way------
                        If RecAmount = 0 Then
                            ' At least 6 bytes are needed before the length in bytes 2-5 can be
                            ' read.
                            If read >= 6 Then
                                If state.Buffer(0) = &H9 AndAlso state.Buffer(1) = &H3 Then
                                    SendLength = GetInt32FromBytes(state.Buffer, 2, 4)
                                    ' The whole frame arrived in this one chunk.
                                    If SendLength = read Then
                                        If state.Buffer(SendLength - 1) = &H4 Then
                                            Dim B(SendLength - 1) As Byte
                                            Array.Copy(state.Buffer, 0, B, 0, SendLength)
                                            If CheckSum(B) Then
                                                ThreadPool.QueueUserWorkItem(AddressOf GenerateEntity, B)
                                            End If
                                        End If
                                    ElseIf SendLength > read Then
                                        ' Only the start of a frame arrived; it is kept and later
                                        ' chunks are appended in the Else branch.
                                        ReDim RecBytes(read - 1)
                                        Array.Copy(state.Buffer, 0, RecBytes, RecAmount, read)
                                        RecAmount = read
                                    Else 'SendLength < read 
                                        ' More bytes than one frame: whole frames are dispatched
                                        ' and the rest becomes the pending partial frame.
                                        Dim B(read - 1) As Byte
                                        Array.Copy(state.Buffer, 0, B, 0, read)
                                        Call SplitData(B)
                                        If B Is Nothing Then Exit Try
                                        RecAmount = B.Length
                                        ReDim RecBytes(RecAmount - 1)
                                        Array.Copy(state.Buffer, 0, RecBytes, 0, RecAmount)
                                    End If
                                Else

                                End If
                            Else
                                ' Too short to hold the length field, so the bytes are only
                                ' stored; SendLength is read once 6 bytes have gathered.
                                ReDim RecBytes(read - 1)
                                Array.Copy(state.Buffer, 0, RecBytes, 0, read)
                                RecAmount = read
                            End If
                        Else
                            ' Grow the buffer just enough to append this chunk.
                            If RecBytes.Length < (RecAmount + read) Then
                                ReDim Preserve RecBytes(RecAmount + read - 1)
                            End If
                            Array.Copy(state.Buffer, 0, RecBytes, RecAmount, read)
                            ' Example: 4 bytes are pending and 10 arrive, so RecAmount becomes 14
                            ' and the length is now read from RecBytes. If it says 14, the frame
                            ' is complete on this pass.
                            If RecAmount < 6 Then
                                RecAmount += read
                                If RecAmount >= 6 Then 'get length to check
                                    SendLength = GetInt32FromBytes(RecBytes, 2, 4)
                                End If
                            Else
                                ' SendLength is already known, so only the count grows.
                                RecAmount += read
                            End If

                            If RecAmount = SendLength Then
                                ' Reset before dispatching so the next chunk starts a new frame.
                                RecAmount = 0
                                If RecBytes(SendLength - 1) = &H4 Then
                                    Dim B(SendLength - 1) As Byte
                                    Array.Copy(RecBytes, 0, B, 0, SendLength)
                                    If CheckSum(B) Then
                                        ThreadPool.QueueUserWorkItem(AddressOf GenerateEntity, B)
                                    End If
                                End If
                            ElseIf RecAmount > SendLength Then
                                ' The pending bytes run past the declared frame. SplitData
                                ' dispatches the complete frames and the leftover becomes the new
                                ' pending data.
                                Dim B(RecBytes.Length - 1) As Byte
                                RecBytes.CopyTo(B, 0)
                                Call SplitData(B)
                                If B Is Nothing Then
                                    RecAmount = 0
                                Else
                                    RecAmount = B.Length
                                    ReDim RecBytes(RecAmount)
                                    B.CopyTo(RecBytes, 0)
                                End If
                            ElseIf RecAmount < SendLength Then

                            End If
                        End If


                    Catch ex As Exception
                        ' Any parse error drops the partial frame; the next chunk is treated as
                        ' the start of a new one.
                        RecAmount = 0
                    End Try
                    ' Clears the whole buffer before it is reused, so no bytes from an earlier,
                    ' longer chunk stay behind.
                    Array.Clear(state.Buffer, 0, state.Buffer.Length)
                    ' Posts the next receive. The loop goes on only while reads return data and no
                    ' exception reaches the outer Catch.
                    handler.BeginReceive(state.Buffer, 0, state.BufferSize, SocketFlags.None, New AsyncCallback(AddressOf ReadCallback), state)
                End If
            Catch ex As Exception

            End Try
        End Sub
        ''' <summary>
        ''' Removes complete frames from the front of B, recursively. Each full frame with its end
        ''' byte and checksum valid is queued to GenerateEntity. On return, B holds the unused tail,
        ''' or Nothing if all bytes were used. A partial header updates SendLength for the caller.
        ''' </summary>
        Private Sub SplitData(ByRef B() As Byte)
            If B.Length >= 6 AndAlso B(0) = &H9 AndAlso B(1) = &H3 Then
                Dim NewLength As Integer = GetInt32FromBytes(B, 2, 4)
                ' Example: B has 30 bytes and the header says 20. Bytes 0-19 are dispatched, and
                ' the remaining 10 become B for the recursive call.
                If B.Length >= NewLength Then
                    Dim nB(NewLength - 1) As Byte
                    Array.Copy(B, 0, nB, 0, NewLength)
                    If nB(nB.Length - 1) = &H4 Then
                        If CheckSum(nB) Then
                            ThreadPool.QueueUserWorkItem(AddressOf GenerateEntity, nB)
                        End If
                    End If
                    ' A frame that fails the end-byte or checksum test is still cut off, so the
                    ' remaining bytes can be tried.
                    If B.Length > NewLength Then
                        Dim d As Integer = B.Length - NewLength
                        Dim T(d - 1) As Byte
                        Array.Copy(B, NewLength, T, 0, d)
                        B = T
                        SplitData(B)
                    Else
                        B = Nothing
                        Exit Sub
                    End If
                ElseIf B.Length >= 6 Then
                    SendLength = GetInt32FromBytes(B, 2, 4)
                    Exit Sub
                End If

            ElseIf B.Length >= 6 Then
                ' Without a valid header, bytes 2-5 are still taken as the expected length.
                SendLength = GetInt32FromBytes(B, 2, 4)
                Exit Sub
            End If

        End Sub

        ''' <summary>
        ''' Runs on the thread pool for each checked frame. It builds an ExecuteArgz from the header
        ''' and result byte, then handles keep-alives and realtime transactions itself and raises a
        ''' DIOEntity event for everything else.
        ''' </summary>
        Private Sub GenerateEntity(ByVal obj As Object)
            Try
                Dim B() As Byte = CType(obj, Byte())
                ' Frames shorter than 18 bytes are ignored without an event.
                If B.Length < 18 Then Exit Sub
                Dim ExeObj As New ExecuteArgz
                ExeObj.RemoteIPEndPoint = WorkSocket.RemoteEndPoint
                ExeObj.TerminalID = GetTerminalIDFromBytes(B)
                ExeObj.MacAddress = MacAddress
                ExeObj.CommandType = GetCommandType(B)
                ExeObj.ChannelID = ChannelID
                ' Byte 8 holds the result code; any value other than Success marks the command
                ' failed and takes its text from GetResultString.
                If B(8) = ResultCode.Success Then
                    ExeObj.IsCompleted = True
                Else
                    ExeObj.IsCompleted = False
                    ExeObj.ErrorMessage = GetResultString(B(8), 0)
                End If
                Select Case ExeObj.CommandType
                    ' Realtime transactions are treated as completed whatever their result byte
                    ' says.
                    Case CommandType.DIORealtimeTransaction
                        ExeObj.IsCompleted = True
                End Select
                Select Case ExeObj.CommandType
                    Case CommandType.DIOKeepAliveCheck
                        ' A keep-alive is answered by sending back the cached request. The state
                        ' snapshot it carries then updates the shared door state.
                        Send(KeepAliveCheckRequest)
                        Dim DoorEn As DIOStateEntity = GetEntity.GetOneEntity(B, Nothing)
                        DoorEn.MacAddress = MacAddress
                        Call CheckState(DoorEn)
                        ' Keep-alives never produce a DIOEntity event.
                        Exit Sub
                    Case CommandType.DIORealtimeTransaction
                        Try
                            ExeObj.CallbackEntity = GetEntity.GetOneEntity(B, Nothing)
                        Catch ex As Exception
                            ExeObj.IsCompleted = False
                            ExeObj.ErrorMessage = ex.Message
                        End Try
                        If ExeObj.IsCompleted Then


                            Dim LogEn As DIOLogEntity = ExeObj.CallbackEntity
                            LogEn.MacAddress = MacAddress
                            ' Example: a log stamped 45 seconds ago is raised as an offline log
                            ' and does not touch the point states; one stamped 10 seconds ago
                            ' updates the relay state and is raised as realtime.
                            If DateDiff(DateInterval.Second, LogEn.LogDate, Now) > 30 Then
                                RaiseDIOOffLineLog(ExeObj)
                            Else
                                Call CheckState(LogEn)
                                RaiseDIORealtimeLog(ExeObj)
                            End If
                        End If
                        Exit Sub
                End Select

                ' Only completed commands are parsed; a parse failure turns the result into a
                ' failure that carries the exception text.
                If ExeObj.IsCompleted Then
                    Try
                        ExeObj.CallbackEntity = GetEntity.GetOneEntity(B, Nothing)
                    Catch ex As Exception
                        ExeObj.CallbackEntity = Nothing
                        ExeObj.IsCompleted = False
                        ExeObj.ErrorMessage = ex.Message
                    End Try
                End If
                Events.RaiseDIOEntity(ExeObj)

            Catch ex As Exception
                Func.WriteLog("DIOWorker.GenerateEntity", ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Starts an asynchronous send of the request bytes; SendCallback completes it, and errors
        ''' at start are logged, not thrown.
        ''' </summary>
        Private Sub Send(ByVal RequestObject As TaldaLia.Request.IRequest)
            If RequestObject Is Nothing Then Exit Sub
            Try
                Dim byteData() As Byte = RequestObject.ByteData
                WorkSocket.BeginSend(byteData, 0, byteData.Length, 0, New AsyncCallback(AddressOf SendCallback), WorkSocket)
            Catch ex As Exception
                Func.WriteLog("DIOWorker.Send", ex.Message)
            End Try
        End Sub
        ''' <summary>
        ''' Completes the send; failures are ignored.
        ''' </summary>
        Private Sub SendCallback(ByVal ar As IAsyncResult)
            Try
                Dim handler As Socket = CType(ar.AsyncState, Socket)
                handler.EndSend(ar)
            Catch ex As Exception

            End Try
        End Sub
        ''' <summary>
        ''' Every worker receives each queued command; only the one whose MacAddress matches sends
        ''' it.
        ''' </summary>
        Private Sub OnCommand(ByVal Re As TaldaLia.Request.IRequest, ByVal Mac As String)
            If Mac <> MacAddress Then Exit Sub
            Send(Re)
        End Sub

        ''' <summary>
        ''' Closes this worker when DIOServiceModel signals that the connection for this MAC should
        ''' be replaced.
        ''' </summary>
        Private Sub OnCloseMe(ByVal Mac As String)
            If Mac <> MacAddress Then Exit Sub
            Call Dispose()
        End Sub
        ''' <summary>
        ''' Same as OnCloseMe but keyed by ChannelID.
        ''' </summary>
        Private Sub SelfDispose(ByVal chID As String)
            If chID <> ChannelID Then Exit Sub
            Call Dispose()
        End Sub

        ''' <summary>
        ''' Timer callback. Example: with TimeOutKeepAlive at 60, a device last heard 61 seconds ago
        ''' is disposed and reported as disconnected.
        ''' </summary>
        Private Sub CheckConnection(ByVal ob As Object)
            If DateDiff(DateInterval.Second, LastArrivalTime, Now) > Settings.TimeOutKeepAlive Then
                ' Dispose runs first so the timer is stopped before listeners react to the
                ' disconnect.
                Call Dispose()
                DIOServiceModel.RaiseDisconnect(GetTerminal)
            End If
        End Sub

        ''' <summary>
        ''' Builds the terminal identity passed with the disconnect event.
        ''' </summary>
        Private Function GetTerminal() As DIOTerminal
            Dim En As New DIOTerminal
            En.MacAddress = MacAddress
            En.TerminalID = TerminalID
            Return En
        End Function
        Public Property WorkSocket() As Socket
            Get
                Return _WorkSocket
            End Get
            Set(ByVal value As Socket)
                _WorkSocket = value
            End Set
        End Property
        ''' <summary>
        ''' Closes this worker. It unhooks the shared events, closes the socket, stops the timer and
        ''' sets every input and output relay of this device's shared state entry to None.
        ''' </summary>
        Public Sub Dispose()
            RemoveHandler DIOQueue.OnSendCommand, AddressOf OnCommand
            RemoveHandler DIOServiceModel.CloseOldConnection, AddressOf Me.OnCloseMe
            IsClosed = True
            Try
                If Not IsNothing(WorkSocket) Then
                    WorkSocket.Close()
                    WorkSocket = Nothing
                End If
            Catch ex As Exception

            End Try

            If CheckTimer IsNot Nothing Then
                Try
                    ' Change(-1, -1) stops further timer callbacks before the timer is disposed.
                    CheckTimer.Change(-1, -1)
                    CheckTimer.Dispose()
                Catch ex As Exception

                End Try
                CheckTimer = Nothing
            End If

            Try
                If DIOServiceModel.DoorCollectionDic.ContainsKey(MacAddress) Then
                    Dim Door As DIOStateEntity = DIOServiceModel.DoorCollectionDic(MacAddress)
                    With Door
                        Dim i As Integer
                        For i = 0 To .InputList.Count - 1
                            .InputList(i) = DIORelayState.None
                        Next
                        For i = 0 To .OutputList.Count - 1
                            .OutputList(i) = DIORelayState.None
                        Next
                    End With
                End If
            Catch ex As Exception
            End Try
        End Sub
        Public Property TerminalID() As Integer
            Get
                Return _TerminalID
            End Get
            Set(ByVal value As Integer)
                _TerminalID = value
            End Set
        End Property
        Public Property ChannelID() As String
            Get
                Return _ChannelID
            End Get
            Set(ByVal value As String)
                _ChannelID = value
            End Set
        End Property
        Public ReadOnly Property KeepAliveCheckRequest() As TaldaLia.Request.DIOKeepAliveCheckRequest
            Get
                ' Built with the TerminalID in effect at first access; a later TerminalID change
                ' does not rebuild it.
                If _KeepAliveCheckRequest Is Nothing Then _KeepAliveCheckRequest = New DIOKeepAliveCheckRequest(TerminalID)
                Return _KeepAliveCheckRequest
            End Get
        End Property

#Region "Check pointstate change"

        ''' <summary>
        ''' Applies one relay log to the shared state of its device. Only InRelay and OutRelay logs
        ''' count, and DIOPointStateChanged is raised only when the stored state differs.
        ''' </summary>
        Private Sub CheckState(ByVal NewEn As DIOLogEntity)
            Try
                With NewEn
                    Select Case .LogType
                        Case DIOLogEntity.TypeOfLog.OutRelay, DIOLogEntity.TypeOfLog.InRelay
                            If Not DIOServiceModel.DoorCollectionDic.ContainsKey(NewEn.MacAddress) Then Exit Sub
                            Dim DoorEn As DIOStateEntity = DIOServiceModel.DoorCollectionDic(NewEn.MacAddress)
                            Select Case NewEn.LogType
                                Case DIOLogEntity.TypeOfLog.InRelay
                                    ' RelayNo is 1-based, so relay 1 maps to index 0.
                                    If DoorEn.InputList(NewEn.RelayNo - 1) <> NewEn.RelayState Then
                                        Dim DoorPoint As New DIOPointState
                                        DoorPoint.MacAddress = NewEn.MacAddress
                                        DoorPoint.RelayNo = NewEn.RelayNo
                                        ' The point ID is the MAC, a backslash, IN or OUT, and the
                                        ' relay number, for example MAC\IN2.
                                        DoorPoint.DoorID = NewEn.MacAddress & "\IN" & DoorPoint.RelayNo.ToString
                                        DoorPoint.RelayState = NewEn.RelayState
                                        DoorEn.InputList(NewEn.RelayNo - 1) = NewEn.RelayState

                                        RaiseDIOPointStateChanged(DoorPoint)
                                    End If

                                Case DIOLogEntity.TypeOfLog.OutRelay
                                    If DoorEn.OutputList(NewEn.RelayNo - 1) <> NewEn.RelayState Then
                                        Dim DoorPoint As New DIOPointState
                                        DoorPoint.MacAddress = NewEn.MacAddress
                                        DoorPoint.RelayNo = NewEn.RelayNo
                                        DoorPoint.DoorID = NewEn.MacAddress & "\OUT" & DoorPoint.RelayNo.ToString
                                        DoorPoint.RelayState = NewEn.RelayState
                                        DoorEn.OutputList(NewEn.RelayNo - 1) = NewEn.RelayState

                                        RaiseDIOPointStateChanged(DoorPoint)
                                    End If
                            End Select

                    End Select
                End With


            Catch ex As Exception

            End Try

        End Sub
        ''' <summary>
        ''' Merges a full keep-alive snapshot into the shared state. The first snapshot for a MAC is
        ''' stored as is and raises no events. Later ones raise DIOPointStateChanged for each relay
        ''' whose state changed and store the new value.
        ''' </summary>
        Private Sub CheckState(ByVal NewEn As DIOStateEntity)
            Try
                SyncLock DIOServiceModel.DoorCollection
                    ' The check and add happen under a lock on DoorCollection, so two callers
                    ' cannot both register the same MAC.
                    If DIOServiceModel.DoorCollectionDic.ContainsKey(MacAddress) = False Then
                        DIOServiceModel.DoorCollection.Add(MacAddress, NewEn)
                        Exit Sub
                    End If
                End SyncLock
                Dim DoorEn As DIOStateEntity = DIOServiceModel.DoorCollectionDic(MacAddress)

                With NewEn
                    Dim i As Integer
                    ' The loop bounds come from the new snapshot's lists, and the stored entry is
                    ' indexed at the same positions.
                    For i = 0 To .InputList.Count - 1
                        If .InputList(i) <> DoorEn.InputList(i) Then
                            Dim DoorPoint As New DIOPointState
                            DoorPoint.MacAddress = .MacAddress
                            DoorPoint.RelayNo = i + 1
                            DoorPoint.DoorID = DoorEn.MacAddress & "\IN" & DoorPoint.RelayNo.ToString
                            DoorPoint.RelayState = .InputList(i)
                            DoorEn.InputList(i) = .InputList(i)

                            RaiseDIOPointStateChanged(DoorPoint)
                        End If
                    Next

                    For i = 0 To .OutputList.Count - 1
                        If .OutputList(i) <> DoorEn.OutputList(i) Then
                            Dim DoorPoint As New DIOPointState
                            DoorPoint.MacAddress = .MacAddress
                            DoorPoint.RelayNo = i + 1
                            DoorPoint.DoorID = DoorEn.MacAddress & "\OUT" & DoorPoint.RelayNo.ToString
                            DoorPoint.RelayState = .OutputList(i)
                            DoorEn.OutputList(i) = .OutputList(i)

                            RaiseDIOPointStateChanged(DoorPoint)
                        End If
                    Next
                End With

            Catch ex As Exception

            End Try
        End Sub


#End Region

    End Class

End Namespace
