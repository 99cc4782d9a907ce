' Stands in for a door controller (a device that can't be had here). It connects to the server's
' terminal port as one controller, the way TaldaLia's Service.ServiceModel accepts one: a keep-alive
' first, the MD5 passcode challenge when the server asks for it, then its SystemInfo; after that a
' keep-alive with its door states every KeepAliveSeconds. It keeps what the server sends it and answers
' every command in the reply layouts TaldaLia's GetEntity reads (DoorController.Answers.vb). A line on
' its input (see Usage) becomes a stored log and, while connected, a realtime transaction.
' A card is judged as a controller does from what it was sent (Judge): registered, enabled, not
' expired; then the user's groups (AddGroup: each door's time zone) or, with groups canceled, the
' door bitmask and per-door time zones the user's record carries; then that time zone's row for
' today (AddTimeZone; the holiday row on a day AddHoliday sent) and the time sets in it (AddTimeSet),
' by the controller's clock. Inside one it grants, else answers "Not Allowed Door" or "Time Zone
' Violation" (Define's event codes).
' Several can run at once, each with its own terminal ID, model ID and MAC address.
Imports System.Net.Sockets
Imports System.Threading
Imports TaldaLia

Partial Public Class DoorController

    Public Const Usage As String =
        "Terminal: stands in for one door controller." & vbLf &
        "Start: mono Terminal.exe ServerAddress TerminalPort TerminalID [ModelID [MAC [Passcode]]]" & vbLf &
        "  ModelID as the keep-alive sends it (0 = DORTAVO-S1, default), MAC as 00-16-00-00-00-15," & vbLf &
        "  Passcode the answer to the server's MD5 challenge (when the server asks for one)." & vbLf &
        "Lines on its input:" & vbLf &
        "  swipe DOOR CARD [in|out]   a card presented at door DOOR (1-8): access, or the alarm it raises" & vbLf &
        "  held DOOR                  door DOOR held open too long" & vbLf &
        "  close DOOR                 door DOOR closed again" & vbLf &
        "  fire on|off                the fire alarm input" & vbLf &
        "  help                       this text" & vbLf &
        "Each becomes a stored log (downloaded and deleted by the server's commands) and, while" & vbLf &
        "connected, a realtime transaction."

    ''' <summary>Seconds between keep-alives; the server drops a terminal silent for 85 s.</summary>
    Public Const KeepAliveSeconds As Integer = 20

    Public ReadOnly ServerAddress As String
    Public ReadOnly Port As Integer
    Public ReadOnly TerminalID As Integer
    Public ReadOnly ModelID As Integer
    Private ReadOnly Mac(5) As Byte
    Private ReadOnly Passcode As String

    Private Client As TcpClient
    Private Stream As NetworkStream
    Private ReadOnly SendLock As New Object
    Private Runner As Thread
    Private KeepAliveTimer As Timer
    Private Connected As Boolean
    Private Closing As Boolean
    Private Stopped As Boolean

    Public Sub New(ByVal ServerAddress As String, ByVal Port As Integer, ByVal TerminalID As Integer, Optional ByVal ModelID As Integer = 0, Optional ByVal MacAddress As String = "", Optional ByVal Passcode As String = "")
        Me.ServerAddress = ServerAddress
        Me.Port = Port
        Me.TerminalID = TerminalID
        Me.ModelID = ModelID
        Me.Passcode = If(Passcode, String.Empty)
        If String.IsNullOrEmpty(MacAddress) Then
            Mac = New Byte() {0, &H16, 0, 0, CByte((TerminalID >> 8) And &HFF), CByte(TerminalID And &HFF)}
        Else
            Dim Parts() As String = MacAddress.Split("-"c, ":"c)
            For I As Integer = 0 To 5
                Mac(I) = Convert.ToByte(Parts(I), 16)
            Next
        End If
        InitDoors()
    End Sub

#Region "Connection"
    ''' <summary>
    ''' Connects on a thread of its own and stays connected: when the link drops (or after a reboot
    ''' command) it connects again 3 s later, until Stop.
    ''' </summary>
    Public Sub Start()
        Runner = New Thread(AddressOf Run)
        Runner.IsBackground = True
        Runner.Start()
    End Sub

    Public Sub [Stop]()
        Stopped = True
        Disconnect()
    End Sub

    Private Sub Run()
        Do Until Stopped
            Try
                Closing = False
                Client = New TcpClient()
                Client.Connect(ServerAddress, Port)
                Stream = Client.GetStream()
                Connected = False
                Send(KeepAliveFrame())
                Do
                    Dim B() As Byte = ReadFrame()
                    If B Is Nothing Then Exit Do
                    Handle(B)
                Loop
            Catch ex As Exception
                If Not Closing Then Console.WriteLine("Terminal {0}: {1}", TerminalID, ex.Message)
            End Try
            Disconnect()
            If Not Stopped Then Thread.Sleep(3000)
        Loop
    End Sub

    Private Sub Disconnect()
        If Connected Then Console.WriteLine("Terminal {0}: disconnected", TerminalID)
        Connected = False
        Closing = True
        Dim T As Timer = KeepAliveTimer
        KeepAliveTimer = Nothing
        If T IsNot Nothing Then T.Dispose()
        Dim C As TcpClient = Client
        If C IsNot Nothing Then C.Close()
    End Sub

    ''' <summary>
    ''' One host-to-terminal frame (06 02, length at 2-5), or Nothing when the server closed the link.
    ''' </summary>
    Private Function ReadFrame() As Byte()
        Dim Head() As Byte = ReadExactly(6)
        If Head Is Nothing Then Return Nothing
        If Head(0) <> &H6 OrElse Head(1) <> &H2 Then Throw New IO.InvalidDataException("not a frame from the host")
        Dim Length As Integer = CInt(Num(Head, 2, 4))
        If Length < 11 Then Throw New IO.InvalidDataException("frame of " & Length & " bytes")
        Dim Rest() As Byte = ReadExactly(Length - 6)
        If Rest Is Nothing Then Return Nothing
        Dim B(Length - 1) As Byte
        Head.CopyTo(B, 0)
        Rest.CopyTo(B, 6)
        Return B
    End Function

    Private Function ReadExactly(ByVal Count As Integer) As Byte()
        Dim B(Count - 1) As Byte
        Dim Got As Integer = 0
        While Got < Count
            Dim N As Integer = Stream.Read(B, Got, Count - Got)
            If N = 0 Then Return Nothing
            Got += N
        End While
        Return B
    End Function

    Private Sub Send(ByVal B() As Byte)
        If B Is Nothing Then Exit Sub
        SyncLock SendLock
            Try
                If Stream IsNot Nothing Then Stream.Write(B, 0, B.Length)
            Catch ex As Exception
                ' The reading side sees the broken link and connects again.
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Answers a frame from the server. The server's answers to what the terminal sent (keep-alive,
    ''' realtime transaction, SystemInfo, system and offline logs) get no reply; the first keep-alive
    ''' answer completes the connection.
    ''' </summary>
    Private Sub Handle(ByVal B() As Byte)
        Dim Cmd As Byte = B(IRequest.GetCmdTypeIndex)
        If B(B.Length - 1) <> &H3 OrElse B(B.Length - 2) <> IRequest.GetCheckSum(B) Then
            Send(Reply(Cmd, 4, New Byte() {}))
            Exit Sub
        End If
        Dim P(B.Length - 12) As Byte
        Array.Copy(B, 9, P, 0, P.Length)
        Select Case CType(Cmd, Define.CommandType)
            Case Define.CommandType.KeepAliveCheck, Define.CommandType.KeepAliveCheckV2
                If Not Connected Then
                    Connected = True
                    Console.WriteLine("Terminal {0}: connected to {1}:{2}", TerminalID, ServerAddress, Port)
                    ThreadPool.QueueUserWorkItem(AddressOf CompleteConnection)
                End If
            Case Define.CommandType.RealtimeTransaction
                If P.Length > 4 AndAlso P(4) = 1 Then Console.WriteLine("Terminal {0}: log {1} acknowledged, door opened", TerminalID, Num(P, 0, 4))
            Case Define.CommandType.SystemInfo, Define.CommandType.TerminalSysLog, Define.CommandType.OffLineLogTransaction
            Case Else
                Send(Answer(Cmd, P))
                If Cmd = Define.CommandType.RebootSystem Then Disconnect()
        End Select
    End Sub

    ''' <summary>
    ''' After the server's keep-alive answer: a moment for its passcode challenge (answered as it
    ''' comes), then SystemInfo and the keep-alives.
    ''' </summary>
    Private Sub CompleteConnection(ByVal State As Object)
        Thread.Sleep(300)
        Send(SystemInfoFrame())
        KeepAliveTimer = New Timer(AddressOf SendKeepAlive, Nothing, KeepAliveSeconds * 1000, KeepAliveSeconds * 1000)
    End Sub

    Private Sub SendKeepAlive(ByVal State As Object)
        If Connected Then Send(KeepAliveFrame())
    End Sub
#End Region

#Region "Frames"
    ''' <summary>
    ''' A terminal-to-host frame: 09 03, length, terminal ID, result (0 = success), command, MAC,
    ''' payload from 16, checksum, 04.
    ''' </summary>
    Private Function Reply(ByVal Cmd As Byte, ByVal Result As Byte, ByVal Payload() As Byte) As Byte()
        Dim B(17 + Payload.Length) As Byte
        B(0) = &H9
        B(1) = &H3
        IRequest.SetIntegerIntoBytes(B, 2, B.Length)
        IRequest.SetShortIntoBytes(B, 6, CUShort(TerminalID And &HFFFF))
        B(8) = Result
        B(9) = Cmd
        Mac.CopyTo(B, 10)
        Payload.CopyTo(B, 16)
        IRequest.SetChecksum(B)
        B(B.Length - 1) = &H4
        Return B
    End Function

    ''' <summary>
    ''' 16 model ID, 17-19 serial, 20-23 registered users, 24-27 capacity, 28-43 firmware, 44-51 door
    ''' sensors, 52-59 security states, 60-67 reader (BF50) states; 80 bytes.
    ''' </summary>
    Private Function KeepAliveFrame() As Byte()
        Dim P(61) As Byte
        SyncLock Store
            P(0) = CByte(ModelID And &HFF)
            Bytes(Serial, 3).CopyTo(P, 1)
            Bytes(Users.Count, 4).CopyTo(P, 4)
            Bytes(UserCapacity, 4).CopyTo(P, 8)
            Text.Encoding.ASCII.GetBytes(Firmware).CopyTo(P, 12)
            Sensor.CopyTo(P, 28)
            Security.CopyTo(P, 36)
            BF50.CopyTo(P, 44)
        End SyncLock
        Return Reply(Define.CommandType.KeepAliveCheck, Define.ResultCode.Success, P)
    End Function

    ''' <summary>
    ''' 16-17 result, 18 model name (32 bytes, left empty: the server names the model from its ID),
    ''' three accessory names, 146 realtime log type, 148 camera log type, 150 door log type, 152 user
    ''' data type, 154 door setting type, 156 fingerprint type.
    ''' </summary>
    Private Function SystemInfoFrame() As Byte()
        Dim P(140) As Byte
        Dim Short_ As Boolean = ModelID <= 21
        P(&H83) = 1 ' realtime logs of 32 bytes, with the card number
        P(&H85) = 1 ' camera logs with the card number
        P(&H87) = 1 ' stored logs of 32 bytes
        P(&H89) = If(Short_, 0, 1) ' user data with employee ID
        P(&H8B) = If(Short_, 0, 1) ' door setting for BF
        P(&H8C) = If(Short_, 0, 2) ' fingerprint templates of 384 bytes
        Return Reply(Define.CommandType.SystemInfo, Define.ResultCode.Success, P)
    End Function
#End Region

#Region "Input lines"
    ''' <summary>
    ''' One line of the syntax in Usage; returns what the terminal did, for its console.
    ''' </summary>
    Public Function TypeLine(ByVal Line As String) As String
        Dim W() As String = If(Line, String.Empty).Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
        If W.Length = 0 Then Return String.Empty
        Try
            Select Case W(0).ToLowerInvariant()
                Case "swipe"
                    Dim Door As Integer = DoorArg(W)
                    Dim Card As ULong = CULng(W(2))
                    Dim InOut As Byte = If(W.Length > 3 AndAlso W(3).ToLowerInvariant() = "out", CByte(2), CByte(1))
                    Dim UserID As UInteger = 0
                    Dim Code As Byte
                    SyncLock Store
                        Code = Judge(Card, Door, UserID)
                    End SyncLock
                    Return Describe(AddLog(Door, Code, InOut, 1, UserID, Card))
                Case "held"
                    Dim Door As Integer = DoorArg(W)
                    SetSensor(Door, Entity.DoorStatusEntity.DoorSensorType.OpenTooLong)
                    Return Describe(AddLog(Door, 1, 0, 0, 0, 0))
                Case "close"
                    Dim Door As Integer = DoorArg(W)
                    SetSensor(Door, Entity.DoorStatusEntity.DoorSensorType.NormalClose)
                    Return Describe(AddLog(Door, 2, 0, 0, 0, 0))
                Case "fire"
                    Dim IsOn As Boolean = W.Length > 1 AndAlso W(1).ToLowerInvariant() = "on"
                    SyncLock Store
                        FireAlarm = IsOn
                    End SyncLock
                    Return Describe(AddLog(1, If(IsOn, CByte(Define.OPEventLogtype.Fire), CByte(&H3C)), 0, 0, 0, 0))
                Case "help"
                    Return Usage
            End Select
        Catch ex As Exception
            Return "Not understood (" & ex.Message & "). Type help."
        End Try
        Return "Not understood. Type help."
    End Function

    Private Shared Function DoorArg(ByVal W() As String) As Integer
        Dim Door As Integer = CInt(W(1))
        If Door < 1 OrElse Door > 8 Then Throw New ArgumentException("doors are 1-8")
        Return Door
    End Function

    Private Sub SetSensor(ByVal Door As Integer, ByVal State As Byte)
        SyncLock Store
            Sensor(Door - 1) = State
        End SyncLock
        SendKeepAlive(Nothing)
    End Sub

    ''' <summary>
    ''' The event of a card at a door: 0 access, 7 unregistered, 8 deactivated, 9 expired, &amp;HB a
    ''' door the user may not open, &amp;H16 outside the user's time zone for the door.
    ''' </summary>
    Private Function Judge(ByVal Card As ULong, ByVal Door As Integer, ByRef UserID As UInteger) As Byte
        If Card = 0 OrElse Not FindCard(Card, UserID) Then Return 7
        Dim U() As Byte = Users(UserID)
        Dim At As Integer = UserFieldsAt(U)
        If U(At + 11) <> 1 Then Return 8
        If U(At) = 1 Then
            Try
                Dim Now_ As Date = Clock()
                If Now_ < UserDate(U, At + 1) OrElse Now_ > UserDate(U, At + 6) Then Return 9
            Catch ex As ArgumentException
                Return 9
            End Try
        End If
        ' The time zones under which the user may open the door.
        Dim Zones As New List(Of Integer)
        If Num(U, At + 26, 8) <> 0 Then
            ' Groups canceled (only then does a request carry the per-door time zones): the first
            ' group byte is the door bitmask (bit 0 door 1), the eight bytes after the password each
            ' door's time zone.
            If (U(At + 13) And (1 << (Door - 1))) = 0 Then Return &HB
            Zones.Add(U(At + 25 + Door))
        Else
            ' Up to four groups (0 none); a group's block holds the time zone of doors 1-8 (0 none).
            ' Group 1, until one is sent, opens every door in time zone 1, as FuncInst.SetDoorAccession
            ' reads it.
            For Each G As Byte In Slice(U, At + 13, 4)
                Dim Block() As Byte = Nothing
                If Groups.TryGetValue(G, Block) Then
                    If Block(Door) <> 0 Then Zones.Add(Block(Door))
                ElseIf G = 1 Then
                    Zones.Add(1)
                End If
            Next
            If Zones.Count = 0 Then Return &HB
        End If
        Return If(Zones.Any(AddressOf InTimeZone), CByte(0), CByte(&H16))
    End Function

    ''' <summary>
    ''' Whether the clock is inside a time set of the time zone's row for today (Monday to Sunday,
    ''' the holiday row on a stored holiday); time zone 0 and time set 0 are none.
    ''' </summary>
    Private Function InTimeZone(ByVal ID As Integer) As Boolean
        Dim Z() As Byte = Nothing
        If ID = 0 OrElse Not TimeZones.TryGetValue(ID, Z) Then Return False
        Dim T As Date = Clock()
        Dim Row As Integer = If(Holidays.Values.Any(Function(H) H(1) = T.Month AndAlso H(2) = T.Day), 7, (CInt(T.DayOfWeek) + 6) Mod 7)
        Dim Minute As Integer = T.Hour * 60 + T.Minute
        For Each S As Byte In Slice(Z, 1 + Row * 16, 16)
            Dim R() As Byte = Nothing
            If S <> 0 AndAlso TimeSets.TryGetValue(S, R) AndAlso R(1) * 60 + R(2) <= Minute AndAlso Minute <= R(3) * 60 + R(4) Then Return True
        Next
        Return False
    End Function

    Private Shared Function UserDate(ByVal U() As Byte, ByVal At As Integer) As Date
        Return New Date(2000 + U(At), U(At + 1), U(At + 2), U(At + 3), U(At + 4), 0)
    End Function

    Private Function Describe(ByVal L As LogRecord) As String
        Return String.Format("log {0}: door {1}, event {2}, user {3}, card {4}{5}", L.Index, L.Data(14), L.Data(15), Num(L.Data, 10, 4), Num(L.Data, 20, 8), If(Connected, ", sent", ", stored"))
    End Function
#End Region

#Region "Logs"
    Private Class LogRecord
        Public Index As Integer
        ''' <summary>
        ''' The 32-byte record: 0-3 index, 4-9 date, 10-13 user ID, 14 door, 15 event/alarm code,
        ''' 16 in/out, 17 verification source, 18-19 function key, 20-27 card number, 28 relay type.
        ''' </summary>
        Public Data() As Byte
        Public Retrieved As Boolean
    End Class

    Private Const LogCapacity As Integer = 100000
    Private ReadOnly Logs As New List(Of LogRecord)
    Private NextLogIndex As Integer = 1

    ''' <summary>Stores a log and, while connected, sends it as a realtime transaction.</summary>
    Private Function AddLog(ByVal Door As Integer, ByVal Code As Byte, ByVal InOut As Byte, ByVal Verification As Byte, ByVal UserID As UInteger, ByVal Card As ULong) As LogRecord
        Dim L As New LogRecord
        L.Data = New Byte(31) {}
        SyncLock Store
            L.Index = NextLogIndex
            NextLogIndex += 1
            Dim T As Date = Clock()
            Bytes(L.Index, 4).CopyTo(L.Data, 0)
            L.Data(4) = CByte(T.Year - 2000)
            L.Data(5) = CByte(T.Month)
            L.Data(6) = CByte(T.Day)
            L.Data(7) = CByte(T.Hour)
            L.Data(8) = CByte(T.Minute)
            L.Data(9) = CByte(T.Second)
            Bytes(UserID, 4).CopyTo(L.Data, 10)
            L.Data(14) = CByte(Door)
            L.Data(15) = Code
            L.Data(16) = InOut
            L.Data(17) = Verification
            Bytes(Card, 8).CopyTo(L.Data, 20)
            If Logs.Count >= LogCapacity Then Logs.RemoveAt(0)
            Logs.Add(L)
        End SyncLock
        If Connected Then Send(Reply(Define.CommandType.RealtimeTransaction, Define.ResultCode.Success, LogList(New List(Of LogRecord) From {L})))
        Return L
    End Function

    ''' <summary>16 the count, the records from 17.</summary>
    Private Shared Function LogList(ByVal L As List(Of LogRecord)) As Byte()
        Dim P(L.Count * 32) As Byte
        P(0) = CByte(L.Count)
        For I As Integer = 0 To L.Count - 1
            L(I).Data.CopyTo(P, 1 + I * 32)
        Next
        Return P
    End Function

    ''' <summary>
    ''' The reply to a download: one frame per 255 logs (one empty frame when there are none), sent
    ''' back to back.
    ''' </summary>
    Private Function LogFrames(ByVal Cmd As Byte, ByVal L As List(Of LogRecord)) As Byte()
        Dim All As New List(Of Byte)
        Dim I As Integer = 0
        Do
            Dim Part As List(Of LogRecord) = L.Skip(I).Take(255).ToList()
            All.AddRange(Reply(Cmd, Define.ResultCode.Success, LogList(Part)))
            I += 255
        Loop While I < L.Count
        Return All.ToArray()
    End Function
#End Region

#Region "Byte helpers"
    ''' <summary>A big-endian number of Count bytes from Start.</summary>
    Private Shared Function Num(ByVal B() As Byte, ByVal Start As Integer, ByVal Count As Integer) As ULong
        Dim Value As ULong = 0
        For I As Integer = Start To Start + Count - 1
            Value = (Value << 8) Or B(I)
        Next
        Return Value
    End Function

    Private Shared Function Bytes(ByVal Value As ULong, ByVal Count As Integer) As Byte()
        Dim B(Count - 1) As Byte
        For I As Integer = Count - 1 To 0 Step -1
            B(I) = CByte(Value And &HFFUL)
            Value >>= 8
        Next
        Return B
    End Function

    ''' <summary>Count bytes of B from Start; what B lacks is zero.</summary>
    Private Shared Function Slice(ByVal B() As Byte, ByVal Start As Integer, ByVal Count As Integer) As Byte()
        Dim R(Count - 1) As Byte
        If Start < B.Length Then Array.Copy(B, Start, R, 0, Math.Min(Count, B.Length - Start))
        Return R
    End Function

    Private Shared Function Join(ByVal ParamArray Parts()() As Byte) As Byte()
        Return Parts.SelectMany(Function(P) P).ToArray()
    End Function
#End Region
End Class
