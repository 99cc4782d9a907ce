' Accepts a DIO terminal's connection from its first frame, stores the terminal's input and output
' state by MAC address, and starts asynchronous reading. DoAccepted checks the frame's length,
' checksum and command, then the MAC and the parsed state. It then replaces the MAC's entry in
' DoorCollection under a lock, raises CloseOldConnection, replies with a keep-alive frame,
' announces the terminal and each point, and hands the socket to a DIOWorker. IsOutputRelayShort
' reads the same dictionary under the same lock.
Imports TaldaLia.Request
Namespace Service.DIO
Public Class DIOServiceModel
    Friend Shared Event CloseOldConnection(ByVal MacAddress As String)
    Public Shared Event OnDIOConnected(ByVal En As Entity.DIOTerminal)
    Public Shared Event OnDIODisconnected(ByVal En As Entity.DIOTerminal)
    Friend Shared DoorCollectionDic As New Dictionary(Of String, Entity.DIOStateEntity)

    Public Shared Sub DoAccepted(ByVal ReturnBytes() As Byte, ByVal sck As Net.Sockets.Socket)
        Try
            Dim ct As Define.CommandType = Func.GetCommandType(ReturnBytes)
            Dim len As Integer = ReturnBytes.Length()

            ' Frames shorter than 80 bytes are rejected. Each rejection path closes the socket and
            ' returns before any event is raised.
            If (len < 80) Then
                sck.Close()
                sck = Nothing
                Return
            End If
            If (Func.CheckSum(ReturnBytes) = False) Then
                sck.Close()
                sck = Nothing
                Return
            End If
            ' Only a keep-alive frame can open a session. The empty DIOKeepAliveCheck case falls
            ' through to the code below, and any other command closes the socket.
            Select Case ct
                Case Define.CommandType.DIOKeepAliveCheck

                Case Else
                    sck.Close()
                    sck = Nothing
                    Return
            End Select
            Dim Ter As Entity.DIOTerminal = GetEntity.GetDIOTerminalEntity(ReturnBytes, sck.RemoteEndPoint)
            If (String.IsNullOrEmpty(Ter.MacAddress)) Then
                sck.Close()
                sck = Nothing
                Return
            End If
            Dim dioState As Entity.DIOStateEntity = GetEntity.GetOneEntity(ReturnBytes, Nothing)
            If (IsNothing(dioState)) Then
                sck.Close()
                sck = Nothing
                Return
            End If
            dioState.MacAddress = Ter.MacAddress
            ' Remove-then-Add replaces the state of a reconnecting MAC, because Add alone would
            ' throw on a duplicate key.
            SyncLock DoorCollection
                If (DoorCollection.ContainsKey(dioState.MacAddress)) Then
                    DoorCollection.Remove(dioState.MacAddress)
                End If
                DoorCollection.Add(dioState.MacAddress, dioState)
            End SyncLock
            Try
                ' Raised with the MAC after the new state is stored. Handler exceptions are
                ' ignored so that the reply and the read setup still run.
                RaiseEvent CloseOldConnection(Ter.MacAddress)
            Catch ex As Exception

            End Try

            Dim Re As New DIOKeepAliveCheckRequest(Ter.TerminalID)
            sck.Send(Re.ByteData())
            Re = Nothing
            ' The worker is referenced afterwards only through the ReadCallback delegate passed to
            ' BeginReceive.
            Dim Wk As New DIOWorker()
            With Wk
                .MacAddress = Ter.MacAddress
                .WorkSocket = sck
                .TerminalID = Ter.TerminalID
                .ChannelID = Ter.ChannelID
            End With

            RaiseEvent OnDIOConnected(Ter)
            With dioState
                ' Point numbers are 1-based, and DoorIDs join the MAC with the direction. For
                ' example, the second input of MAC "X" becomes "X\IN2".
                For i As Integer = 0 To .InputList.Count - 1
                    Dim point As New Entity.DIOPointState
                    point.MacAddress = .MacAddress
                    point.RelayNo = i + 1
                    point.DoorID = .MacAddress & "\IN" & point.RelayNo.ToString
                    point.RelayState = .InputList(i)
                    Events.RaiseDIOPointStateChanged(point)
                Next
                For i As Integer = 0 To .OutputList.Count - 1
                    Dim point As New Entity.DIOPointState
                    point.MacAddress = .MacAddress
                    point.RelayNo = i + 1
                    point.DoorID = .MacAddress & "\OUT" & point.RelayNo.ToString
                    point.RelayState = .OutputList(i)
                    Events.RaiseDIOPointStateChanged(point)
                Next
            End With

            Dim state As New StateObject
            state.workSocket = sck
            ' Reading starts only after the reply, the events and the worker are in place.
            ' ReadCallback then receives into state.Buffer.
            sck.BeginReceive(state.Buffer, 0, state.BufferSize, 0, AddressOf Wk.ReadCallback, state)
        Catch ex As Exception
            Try
                sck.Close()
                sck = Nothing
            Catch ex2 As Exception

            End Try
        End Try
    End Sub
    Friend Shared Sub RaiseDisconnect(ByVal Ter As Entity.DIOTerminal)
        Try
            RaiseEvent OnDIODisconnected(Ter)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Lets callers raise the same CloseOldConnection event that DoAccepted raises, without
    ''' changing DoorCollection.
    ''' </summary>
    Public Shared Sub ShutDown(ByVal MacAddress As String)
        RaiseEvent CloseOldConnection(MacAddress)
    End Sub

    Public Shared ReadOnly Property DoorCollection() As Dictionary(Of String, Entity.DIOStateEntity)
        Get
            Return DoorCollectionDic
        End Get
    End Property
    ''' <summary>
    ''' Finds the entry keyed by Mac and returns True only when output RelayNo (1-based, so RelayNo
    ''' 3 reads OutputList(2)) is Trigger. An unknown MAC, or a RelayNo beyond OutputList.Count,
    ''' yields False.
    ''' </summary>
    Public Shared Function IsOutputRelayShort(ByVal Mac As String, ByVal RelayNo As Integer) As Boolean
        SyncLock DoorCollection
            For Each de As KeyValuePair(Of String, Entity.DIOStateEntity) In DoorCollection()
                If (de.Key <> Mac) Then
                    Continue For
                End If
                With de.Value
                    If (.OutputList.Count >= RelayNo) Then
                        Dim v As Define.DIORelayState = .OutputList(RelayNo - 1)
                        Select Case v
                            Case Define.DIORelayState.Trigger
                                Return True
                            Case Else
                                Return False

                        End Select
                    End If
                End With

            Next
        End SyncLock
        Return False
    End Function
End Class
End Namespace
