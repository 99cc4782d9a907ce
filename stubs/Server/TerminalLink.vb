' Part of the stand-in for the maker's server program (see Program.vb): the terminals, through the
' project's own TaldaLia.Service.ServiceModel. A client's command goes on to its terminal as the
' client framed it; the terminal's replies, logs, camera images, door status and its coming and going
' go to the clients.
Imports TaldaLia

Friend Class TerminalLink
    ''' <summary>
    ''' The connected terminals by channel ID.
    ''' </summary>
    Private Shared ReadOnly Terminals As New Dictionary(Of String, Entity.TerminalEntity)

    Friend Shared Sub Start(ByVal IP As String, ByVal Port As Integer)
        AddHandler Service.ServiceModel.OnConnectedEvent, AddressOf HandleConnected
        AddHandler Service.ServiceModel.OnDisconnectedEvent, AddressOf HandleDisconnected
        AddHandler Service.Events.OnBytesDataArrival, AddressOf HandleBytesData
        AddHandler Service.Events.OnRealtimeTransactionEvent, AddressOf HandleRealtime
        AddHandler Service.Events.OnIPCameraCapturedInJpegEvent, AddressOf HandleImage
        AddHandler Service.Events.OnDoorStatusChangedEvent, AddressOf HandleDoorStatus
        Service.ServiceModel.Open(IP, CUShort(Port))
    End Sub

    ''' <summary>
    ''' False when neither the channel the client names nor its terminal is connected.
    ''' </summary>
    Friend Shared Function Send(ByVal En As Defpub.Entity.ClientDataTransfer) As Boolean
        If Not Service.ServiceModel.IsOnline(En.ChannelID) AndAlso Not Service.ServiceModel.IsOnline(En.TerminalID) Then Return False
        Service.SendingQueue.Send(New Service.ExecuteArgz(En.ChannelID, New RelayedRequest(En)))
        Return True
    End Function

    Friend Shared Function GetTerminalList() As Defpub.Entity.GetTerminalList
        Dim L As New Defpub.Entity.GetTerminalList
        SyncLock Terminals
            For Each T As Entity.TerminalEntity In Terminals.Values
                L.TerminalList.Add(ToTerminal(T))
            Next
        End SyncLock
        Return L
    End Function

    ''' <summary>
    ''' The doors of one terminal, or of all when TerminalID is Nothing.
    ''' </summary>
    Friend Shared Function GetDoorStatusList(ByVal TerminalID As Integer?) As Defpub.Entity.GetDoorStatusList
        Dim L As New Defpub.Entity.GetDoorStatusList
        SyncLock Service.ServiceModel.doorCollection
            For Each KV As KeyValuePair(Of Integer, List(Of Entity.DoorStatusEntity)) In Service.ServiceModel.doorCollection
                If TerminalID.HasValue AndAlso KV.Key <> TerminalID.Value Then Continue For
                Dim Doors As New List(Of Defpub.Entity.DoorStatus)
                For Each D As Entity.DoorStatusEntity In KV.Value
                    Doors.Add(New Defpub.Entity.DoorStatus With {.TerminalID = D.TerminalID, .DoorNo = D.DoorNo, .Alive = D.Alive, _
                        .DoorSensorStatus = D.DoorSensorStatus, .SecurityStatus = D.SecurityStatus, .BF50AliveStatus = D.BF50AliveStatus})
                Next
                L.DoorStatusList.Add(KV.Key, Doors)
            Next
        End SyncLock
        Return L
    End Function

    Private Shared Sub HandleConnected(ByVal En As Entity.TerminalEntity)
        SyncLock Terminals
            ' A terminal that connects again replaces its old channel, which ServiceModel drops unreported.
            For Each Old As String In Terminals.Where(Function(KV) KV.Value.TerminalID = En.TerminalID).Select(Function(KV) KV.Key).ToList
                Terminals.Remove(Old)
            Next
            Terminals(En.ChannelID) = En
        End SyncLock
        Console.WriteLine("Server: terminal {0} connected", En.TerminalID)
        ClientLink.Push(Defpub.Tools.GetBytes(Defpub.Define.CommandType.TerminalConnected, ToTerminal(En)))
        Threading.ThreadPool.QueueUserWorkItem(Sub(o) RecordDoors(En.TerminalID, En.IPAddress))
    End Sub

    ''' <summary>
    ''' Writes a Terminal row (named by its ID, with its IP and a door controller's TerminalType) when the
    ''' terminal has none, as the client's door dialog lists the Terminal table; then a Door row (the next
    ''' free DoorID, named terminal-door) for each door the terminal reports present (not off line) that
    ''' has none yet: the client's door list has no Add of its own.
    ''' </summary>
    Private Shared Sub RecordDoors(ByVal TerminalID As Integer, ByVal IP As String)
        Dim DoorNos As New List(Of Integer)
        SyncLock Service.ServiceModel.doorCollection
            If Service.ServiceModel.doorCollection.ContainsKey(TerminalID) Then DoorNos.AddRange(Service.ServiceModel.doorCollection(TerminalID).Where(Function(D) D.Alive <> Entity.DoorStatusEntity.AliveStatus.OffLine).Select(Function(D) D.DoorNo))
        End SyncLock
        Try
            Using Cn As New SqlClient.SqlConnection(ClientLink.ConnectionString)
                Cn.Open()
                Using Cmd As SqlClient.SqlCommand = Cn.CreateCommand
                    Cmd.CommandText = "IF NOT EXISTS (SELECT * FROM Terminal WHERE TerminalID=@TerminalID) " &
                        "INSERT INTO Terminal (TerminalID,Name,Note,IP,TerminalType) VALUES (@TerminalID,@Name,N'',@IP,@TerminalType)"
                    Cmd.Parameters.AddWithValue("@TerminalID", TerminalID)
                    Cmd.Parameters.AddWithValue("@Name", TerminalID.ToString)
                    Cmd.Parameters.AddWithValue("@IP", IP)
                    Cmd.Parameters.AddWithValue("@TerminalType", CInt(Define.TypeOfDevice.Undefined))
                    Cmd.ExecuteNonQuery()
                End Using
                For Each No As Integer In DoorNos
                    Using Cmd As SqlClient.SqlCommand = Cn.CreateCommand
                        Cmd.CommandText = "IF NOT EXISTS (SELECT * FROM Door WHERE TerminalID=@TerminalID AND DoorIndex=@DoorIndex) " &
                            "INSERT INTO Door (DoorID,Name,TerminalID,DoorIndex,Note) SELECT ISNULL(MAX(DoorID),0)+1,@Name,@TerminalID,@DoorIndex,N'' FROM Door"
                        Cmd.Parameters.AddWithValue("@TerminalID", TerminalID)
                        Cmd.Parameters.AddWithValue("@DoorIndex", No)
                        Cmd.Parameters.AddWithValue("@Name", TerminalID & "-" & No)
                        Cmd.ExecuteNonQuery()
                    End Using
                Next
            End Using
        Catch ex As Exception
            Console.WriteLine("Server: doors of terminal {0} not recorded: {1}", TerminalID, ex.Message)
        End Try
    End Sub

    Private Shared Sub HandleDisconnected(ByVal En As Entity.TerminalEntity)
        SyncLock Terminals
            Terminals.Remove(En.ChannelID)
        End SyncLock
        Console.WriteLine("Server: terminal {0} disconnected", En.TerminalID)
        Dim T As Defpub.Entity.Terminal = ToTerminal(En)
        T.IsOnline = False
        ClientLink.Push(Defpub.Tools.GetBytes(Defpub.Define.CommandType.TerminalDisConnected, T))
    End Sub

    ''' <summary>
    ''' Every reply but keep-alives, realtime logs and camera images goes on as the terminal sent it.
    ''' </summary>
    Private Shared Sub HandleBytesData(ByVal B() As Byte, ByVal TerminalID As Integer, ByVal Command As Integer)
        ClientLink.Push(Defpub.Tools.GetBytes(Defpub.Define.CommandType.terminalDataTransfer, New Defpub.Entity.TerminalDataTransfer With {.Value = B}))
    End Sub

    Private Shared Sub HandleRealtime(ByVal Ea As Service.ExecuteArgz)
        If Ea.EntityList Is Nothing Then Exit Sub
        For Each L As Entity.DoorLogEntity In Ea.EntityList.OfType(Of Entity.DoorLogEntity)()
            Dim D As New Defpub.Entity.DoorLog
            FillDoorLog(D, L)
            ClientLink.Push(Defpub.Tools.GetBytes(Defpub.Define.CommandType.doorLog, D))
        Next
    End Sub

    Private Shared Sub HandleImage(ByVal Ea As Service.ExecuteArgz)
        Dim L As Entity.IPCameraCapturedInJPEGEntity = TryCast(Ea.CallbackEntity, Entity.IPCameraCapturedInJPEGEntity)
        If L Is Nothing Then Exit Sub
        Dim D As New Defpub.Entity.ImageLog With {.Sex = L.Sex, .CapturedImageBytes = L.CapturedImageBytes, .PhotoBytes = L.PhotoBytes, .ImagePath = L.ImagePath}
        FillDoorLog(D, L)
        ClientLink.Push(Defpub.Tools.GetBytes(Defpub.Define.CommandType.imageLog, D))
    End Sub

    Private Shared Sub HandleDoorStatus(ByVal TerminalID As Integer)
        ClientLink.Push(Defpub.Tools.GetBytes(Defpub.Define.CommandType.GetDoorStatusList, GetDoorStatusList(TerminalID)))
    End Sub

    ''' <summary>
    ''' L is a TaldaLia DoorLogEntity or IPCameraCapturedInJPEGEntity: both carry these fields.
    ''' </summary>
    Private Shared Sub FillDoorLog(ByVal D As Defpub.Entity.DoorLog, ByVal L As Object)
        D.LogIndex = L.LogIndex
        D.EntryDate = L.EntryDate
        D.UserID = L.UserID
        D.CardNo = L.CardNo
        D.EmployeeID = L.EmployeeID
        D.UserName = L.UserName
        D.Department = L.Department
        D.DoorName = L.DoorName
        D.DoorNo = L.DoorNo
        D.TerminalID = L.TerminalID
        D.InOutIndication = L.InOutIndication
        D.InOutIndicationInt32 = L.InOutIndicationInt32
        D.VerificationSource = L.VerificationSource
        D.VerificationSourceInt32 = L.VerificationSourceInt32
        D.EventAlarmCode = L.EventAlarmCode
        D.EventAlarmCodeInt32 = L.EventAlarmCodeInt32
    End Sub

    Private Shared Function ToTerminal(ByVal En As Entity.TerminalEntity) As Defpub.Entity.Terminal
        Return New Defpub.Entity.Terminal With {.ChannelID = En.ChannelID, .TerminalID = En.TerminalID, .Port = En.Port, .SerialNo = En.SerialNo, _
            .ModelName = En.ModelName, .MacAddress = En.MacAddress, .FirmwareVersion = En.FirmwareVersion, .IPAddress = En.IPAddress, _
            .ModelID = En.ModelID, .IsOnline = True, .Status = En.Status, .Name = En.Name, .Note = En.Note}
    End Function

    ''' <summary>
    ''' A request the client has already framed, sent on to the terminal as it came.
    ''' </summary>
    Private Class RelayedRequest
        Inherits IRequest

        Private ReadOnly Bytes() As Byte
        Private ReadOnly Command As Define.CommandType

        Public Sub New(ByVal En As Defpub.Entity.ClientDataTransfer)
            TerminalID = En.TerminalID
            Bytes = En.BytesData
            Command = CType(En.Command, Define.CommandType)
        End Sub

        Public Overrides ReadOnly Property ByteData As Byte()
            Get
                Return Bytes
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType As Define.CommandType
            Get
                Return Command
            End Get
        End Property
    End Class
End Class
