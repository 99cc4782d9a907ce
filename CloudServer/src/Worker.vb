Imports System.Net.Sockets
Imports System.Threading
Imports System.Xml


Class Worker

    Public ChannelID As String = String.Empty
    Public WorkSocket As Socket = Nothing
    Private _TerminalID As Integer = 0
    Private LastArrivalTime As DateTime
    Private CheckTimer As Timer = Nothing
    Public WaitTime As Integer = Settings.KeepAliveInterval + 10
    Private TimerInterval As Integer = 34000
    Public MyInfo As Entity.ClientInfo = Nothing

    Private ReadOnly ACK As Integer = 3
    Private ReadOnly STX As Integer = 7
    Private ReadOnly ETX As Integer = 2
    Private RecBytes() As Byte
    Private RecAmount As Integer = 0
    Private SendLength As UInt32 = 0

    Sub New(ByVal Info As Entity.ClientInfo)
        If CheckTimer Is Nothing Then
            CheckTimer = New Timer(AddressOf CheckConnection, "", TimerInterval, TimerInterval)
        End If
        LastArrivalTime = Now
        MyInfo = Info

        If IsNothing(Info) Then
            Throw New NullReferenceException()
        End If

        AddHandler Tools.OnRealtimeLog, AddressOf OnRealtimeLog
        AddHandler Tools.OnTerminalConnected, AddressOf OnTerminalConnected
        AddHandler Tools.OnTerminalDisconnected, AddressOf OnTerminalDisconnected
        AddHandler Tools.OnDoorStatusChanged, AddressOf OnDoorStatusChanged
    End Sub

    Public Sub ReadCallback(ByVal ar As IAsyncResult)
        Try
            Dim StateOb As StateObject = CType(ar.AsyncState, StateObject)
            Dim ReadSocket As Socket = StateOb.workSocket
            Dim bytesRead As Integer = ReadSocket.EndReceive(ar)
            If bytesRead > 0 Then
                LastArrivalTime = Now
                Try
                    If bytesRead > 10 Then
                        If StateOb.Buffer(0) = ACK AndAlso StateOb.Buffer(1) = STX Then
                            Dim len As Integer = Func.GetDefinedLength(StateOb.Buffer)
                            If bytesRead = len Then
                                If StateOb.Buffer(len - 1) = ETX Then
                                    Dim Sub_B(len - 1) As Byte
                                    Array.Copy(StateOb.Buffer, 0, Sub_B, 0, len)
                                    If Func.CheckSum(Sub_B) Then
                                        ThreadPool.QueueUserWorkItem(AddressOf GenerateEntity, Sub_B)
                                        GoTo Jump
                                    End If
                                End If
                            ElseIf bytesRead > len Then
                                Dim Sub_B(bytesRead - 1) As Byte
                                Array.Copy(StateOb.Buffer, 0, Sub_B, 0, bytesRead)
                                SplitData(Sub_B)
                                If Sub_B Is Nothing Then
                                    GoTo Jump
                                Else
                                    bytesRead = Sub_B.Length
                                    Array.Copy(Sub_B, 0, StateOb.Buffer, 0, bytesRead)
                                End If
                            End If
                        End If
                    End If

                    If RecAmount = 0 Then
                        If bytesRead >= 6 Then
                            If StateOb.Buffer(0) = ACK AndAlso StateOb.Buffer(1) = STX Then
                                SendLength = Func.GetDefinedLength(StateOb.Buffer)
                                If SendLength = bytesRead Then
                                    If StateOb.Buffer(SendLength - 1) = ETX Then
                                        Dim SubB(SendLength - 1) As Byte
                                        Array.Copy(StateOb.Buffer, 0, SubB, 0, SendLength)
                                        If Func.CheckSum(SubB) Then
                                            ThreadPool.QueueUserWorkItem(AddressOf GenerateEntity, SubB)
                                        End If
                                    End If
                                ElseIf SendLength > bytesRead Then
                                    ReDim RecBytes(bytesRead - 1)
                                    Array.Copy(StateOb.Buffer, 0, RecBytes, 0, bytesRead)
                                    RecAmount = bytesRead
                                Else
                                    Dim NewB(bytesRead - 1) As Byte
                                    Array.Copy(StateOb.Buffer, 0, NewB, 0, bytesRead)
                                    SplitData(NewB)
                                    If NewB Is Nothing Then
                                        GoTo Jump
                                    End If
                                    RecAmount = NewB.Length
                                    ReDim RecBytes(RecAmount - 1)
                                    Array.Copy(NewB, 0, RecBytes, 0, RecAmount)
                                End If
                            End If
                        Else
                            ReDim RecBytes(bytesRead - 1)
                            Array.Copy(StateOb.Buffer, 0, RecBytes, 0, bytesRead)
                            RecAmount = bytesRead
                        End If
                    Else
                        If RecBytes.Length < RecAmount + bytesRead Then
                            ReDim Preserve RecBytes(RecAmount + bytesRead - 1)
                        End If
                        Array.Copy(StateOb.Buffer, 0, RecBytes, RecAmount, bytesRead)
                        If RecAmount < 6 Then
                            RecAmount += bytesRead
                            If RecAmount >= 6 Then
                                SendLength = Func.GetDefinedLength(RecBytes)
                            End If
                        Else
                            RecAmount += bytesRead
                        End If

                        If RecAmount >= SendLength Then
                            Dim explodeB(RecBytes.Length - 1) As Byte
                            RecBytes.CopyTo(explodeB, 0)
                            SplitData(explodeB)
                            If explodeB Is Nothing Then
                                RecAmount = 0
                                GoTo Jump
                            End If
                            RecAmount = explodeB.Length
                            ReDim RecBytes(RecAmount)
                            explodeB.CopyTo(RecBytes, 0)
                        ElseIf RecAmount < SendLength Then
                            GoTo Jump
                        End If
                    End If
                Catch ex As Exception
                    RecAmount = 0
                End Try

Jump:
                Array.Clear(StateOb.Buffer, 0, StateOb.Buffer.Length)
                ReadSocket.BeginReceive(StateOb.Buffer, 0, StateOb.BufferSize, SocketFlags.None, New AsyncCallback(AddressOf ReadCallback), StateOb)
            Else
                Current.ShutDown(ChannelID)
            End If

        Catch ex As SocketException
            Current.ShutDown(ChannelID)
        Catch ex As Exception
            Current.ShutDown(ChannelID)
        End Try
    End Sub


    Private Sub SplitData(ByRef B() As Byte)
        If B.Length >= 6 AndAlso B(0) = ACK AndAlso B(1) = STX Then
            Dim len As Integer = Func.GetDefinedLength(B)
            If B.Length >= len Then
                Dim CopyB(len - 1) As Byte
                Array.Copy(B, 0, CopyB, 0, len)
                If CopyB(CopyB.Length - 1) = ETX AndAlso Func.CheckSum(CopyB) Then
                    ThreadPool.QueueUserWorkItem(AddressOf GenerateEntity, CopyB)
                End If
                If B.Length > len Then
                    Dim tmpl As Integer = B.Length - len
                    Dim tmp(tmpl - 1) As Byte
                    Array.Copy(B, len, tmp, 0, tmpl)
                    B = tmp
                    SplitData(B)
                Else
                    B = Nothing
                    Exit Sub
                End If
            Else
                If B.Length >= 6 Then
                    SendLength = Func.GetDefinedLength(B)
                    Exit Sub
                End If
            End If
        Else
            If B.Length >= 6 Then
                SendLength = Func.GetDefinedLength(B)
                Exit Sub
            End If
        End If
    End Sub


    Private Sub GenerateEntity(ByVal obj As Object)
        Dim B() As Byte = Nothing
        Try
            B = CType(obj, Byte())
            If B.Length < 10 Then
                B = Nothing
                Exit Sub
            End If
            Dim CmdType As Dfn.CommandType = Func.GetCommandType(B)
            Select Case CmdType

                Case Dfn.CommandType.Login
                    Exit Sub

                Case Dfn.CommandType.KeepAliveCheck
                    Send(GetBuffer.GetReturnByte_Success(Dfn.CommandType.KeepAliveCheck))
                    Exit Sub

                Case Dfn.CommandType.Logout
                    Send(GetBuffer.GetReturnByte_Success(Dfn.CommandType.Logout))
                    Current.ShutDown(ChannelID)
                    Exit Sub

                Case Dfn.CommandType.RealtimeLogTransaction

                Case Dfn.CommandType.GetTerminalList
                    Dim List As List(Of iEntity) = DBFunction.GetTerminalList()
                    Send(GetBuffer.GetOneByList(List, CmdType, 0))
                    Exit Sub

                Case Dfn.CommandType.GetDoorList
                    Dim List As List(Of iEntity) = DBFunction.GetDoorList()
                    Send(GetBuffer.GetOneByList(List, CmdType, 0))
                    Exit Sub
            End Select

            Dim Xml As XmlDocument = Nothing
            Try
                If B.Length > 10 Then
                    Xml = Func.GetXMLDocument(B)
                    If IsNothing(Xml) Then
                        Send(GetBuffer.GetReturnByte_Error(CmdType, 3))
                        Exit Sub
                    End If
                End If

                Select Case CmdType

                    Case Dfn.CommandType.SetParameters
                        Dim En As Entity.SetParameter = GetEntity.GetOne(Xml, CmdType)
                        If En.UpdateEventFilter Then
                            MyInfo.IsEventFilterEnabled = En.IsEventFilterEnabled
                            MyInfo.LogEventFilter.Clear()
                            If En.IsEventFilterEnabled Then
                                For i As Integer = 0 To En.LogEventFilter.Count - 1
                                    MyInfo.LogEventFilter.Add(En.LogEventFilter(i))
                                Next
                            End If
                        End If

                        Send(GetBuffer.GetReturnByte_Success(CmdType))

                    Case Dfn.CommandType.OpenOneDoor
                        If Not Settings.IsNormalOpenDoor Then
                            Send(GetBuffer.GetReturnByte_Error(CmdType, 5))
                        Else
                            Dim DoorID As Integer = GetEntity.GetInteger(Xml, CmdType)
                            Dim ER As Integer = DBFunction.OpenOneDoor(DoorID)
                            If ER = 0 Then
                                Send(GetBuffer.GetReturnByte_Success(CmdType))
                            Else
                                Send(GetBuffer.GetReturnByte_Error(CmdType, ER))
                            End If
                        End If

                    Case Dfn.CommandType.OpenOneDoorWithVerify
                        If Settings.IsNormalOpenDoor Then
                            Send(GetBuffer.GetReturnByte_Error(CmdType, 5))
                        Else
                            Dim En As Entity.OpenOneDoorWithVerify = GetEntity.GetOne(Xml, CmdType)
                            En.DeviceSerialNo = MyInfo.DeviceSerialNo
                            Dim ER As Integer = DBFunction.OpenOneDoorWithVerify(En)
                            If ER = 0 Then
                                Send(GetBuffer.GetReturnByte_Success(CmdType))
                            Else
                                Send(GetBuffer.GetReturnByte_Error(CmdType, ER))
                            End If
                        End If

                    Case Dfn.CommandType.QueryEntryLog
                        Dim En As Entity.CommonQuery = GetEntity.GetOne(Xml, CmdType)
                        Dim LogS As Entity.QueryTerminalLog = DBFunction.QueryEntryLog(En)
                        Send(GetBuffer.GetOne(LogS, CmdType, 0))

                    Case Dfn.CommandType.QueryUserFirstInLastOutLog
                        Dim En As Entity.CommonQuery = GetEntity.GetOne(Xml, CmdType)
                        Dim LogS As Entity.QueryTerminalLog = DBFunction.QueryUserFirstInLastOutEntryLog(En)
                        Send(GetBuffer.GetOne(LogS, CmdType, 0))

                End Select

            Catch ex As Exception
                If IsNothing(Xml) Then
                    Send(GetBuffer.GetReturnByte_Error(CmdType, 3))
                Else
                    Send(GetBuffer.GetReturnByte_Error(CmdType, 4))
                End If
                Func.WriteLog("AppWorker.GenerateEntity", ex.Message)
            End Try

        Catch ex As Exception
            Try
                If B IsNot Nothing Then
                    Send(GetBuffer.GetReturnByte_Error(Func.GetCommandType(B), 4))
                End If
                Func.WriteLog("AppWorker.GenerateEntity", ex.Message)
            Catch
            End Try
        End Try
    End Sub

    Private Sub ChecktoSend(ByVal B() As Byte, ByVal ChannelID As String)
        If ChannelID <> Me.ChannelID Then Exit Sub
    End Sub

    Public Sub SendDirectly(ByVal B() As Byte)
        Send(B)
    End Sub

    Private Sub Send(ByVal B() As Byte)
        If B Is Nothing Then
            Throw New ArgumentNullException
        End If

        Try
            WorkSocket.BeginSend(B, 0, B.Length, SocketFlags.None, AddressOf SendCallback, WorkSocket)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SendCallback(ByVal ar As IAsyncResult)
        Try
            Dim ClientSocket As Socket = CType(ar.AsyncState, Socket)
            Dim bytesSent As Integer = ClientSocket.EndSend(ar)
            LastArrivalTime = Now
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CheckConnection(ByVal ob As Object)
        If DateDiff(DateInterval.Second, LastArrivalTime, Now) >= WaitTime Then
            Current.ShutDown(ChannelID)
        End If
    End Sub

    Public Sub Dispose()
        Try
            RemoveHandler Tools.OnRealtimeLog, AddressOf OnRealtimeLog
            RemoveHandler Tools.OnTerminalConnected, AddressOf OnTerminalConnected
            RemoveHandler Tools.OnTerminalDisconnected, AddressOf OnTerminalDisconnected
            RemoveHandler Tools.OnDoorStatusChanged, AddressOf OnDoorStatusChanged
        Catch ex As Exception
        End Try

        Try
            WorkSocket.Shutdown(SocketShutdown.Both)
        Catch ex As Exception
        End Try

        Try
            WorkSocket.Close()
            WorkSocket = Nothing
        Catch ex As Exception
        End Try

        If Not CheckTimer Is Nothing Then
            Try
                CheckTimer.Change(-1, -1)
                CheckTimer.Dispose()
            Catch ex As Exception
            End Try
            CheckTimer = Nothing
        End If

    End Sub

    Property TerminalID() As Integer
        Set(ByVal value As Integer)
            Me._TerminalID = value
        End Set
        Get
            Return Me._TerminalID
        End Get
    End Property

    Private Sub OnRealtimeLog(ByVal B() As Byte, ByVal EventID As Integer)
        If MyInfo.IsReceiveRealtimeLog Then
            If MyInfo.IsEventFilterEnabled Then
                If MyInfo.LogEventFilter.Contains(EventID) Then
                    Send(B)
                End If
            Else
                Send(B)
            End If
        End If
    End Sub

    Private Sub OnTerminalConnected(ByVal B() As Byte)
        If MyInfo.IsReceiveTerminalConnectionNotification Then
            Send(B)
        End If
    End Sub

    Private Sub OnTerminalDisconnected(ByVal B() As Byte)
        If MyInfo.IsReceiveTerminalConnectionNotification Then
            Send(B)
        End If
    End Sub

    Private Sub OnDoorStatusChanged(ByVal B() As Byte)
        If MyInfo.IsReceiveDoorStatusChangedNofification Then
            Send(B)
        End If
    End Sub


End Class
