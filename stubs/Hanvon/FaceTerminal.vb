' Stands in for a Hanvon face terminal (a device that can't be had here). It listens on 127.0.0.1:PORT
' with Splash's own TcpListenerPlus and NetworkStreamPlus (no secret key), as ThirdAPI's
' Hanvon/HanvonCenter.VB reaches a terminal through Splash.FaceId: a command ending in ")", answered
' with one Return(...), as many as the link brings. It keeps its employees, its records and its clock
' (an offset from this machine's) in memory and answers from them, in the forms HanvonCenter reads:
'   GetDateTime()                 Return(result="success" date="yyyy-MM-dd" time="HH:mm:ss")
'   SetDateTime(date="yyyy-MM-dd" time="HH:mm:ss")    Return(result="success")
'   GetDeviceInfo()               Return(result="success" dev_id="SERIAL" edition="1.0" mac="00:1B:00:00:PP:PP")
'   GetOEMcode()                  Return(result="success" OEMcode="0")
'   GetEmployeeID()               Return(result="success" total="N" id="ID1" id="ID2" ...)
'   GetEmployee(id="ID")          Return(result="success" sn="SERIAL" id="ID" name="NAME" ...the rest as set)
'   SetEmployee(id="ID" name="NAME" ...)   Return(result="success"); keeps the fields in the order sent
'                                 (read as key="value" pairs wherever they stand, empty values too)
'   DeleteEmployee(id="ID")       Return(result="success")
'   DeleteAllEmployee()           Return(result="success")
'   InitDeviceAdmin()             Return(result="success"); every employee's authority back to 0X11
'   GetRecord()                   Return(result="success" dev_id="SERIAL" total="N" time="yyyy-MM-dd HH:mm:ss"
'                                 id="ID" name="NAME" time=... id=... name=...)
'   DeleteAllRecord()             Return(result="success")
' An unknown id, a bad argument or an unknown command: Return(result="failed"). An employee enrolled
' at the terminal (input line "employee") gets the fields id, name, authority="0X11",
' card_num="0Xffffffff", calid="0", check_type="face", opendoor_type="face", password="" and
' face_data, a template made from the id and name (there is no camera here).
' Pushes to CLIENTIP:CLIENTPORT (ThirdAPI's listener), through Splash.FaceId as a client, each step
' answered Return(result="success" ...): PostRecord(sn="SERIAL"), Record(id="ID" name="NAME"
' time="yyyy-MM-dd HH:mm:ss"), Quit(); and PostEmployee(sn="SERIAL"), Employee(id="ID" name="NAME" ...), Quit().
Imports System.Globalization
Imports System.Text.RegularExpressions

Public Class FaceTerminal

    Public Const Usage As String =
        "Hanvon: stands in for one Hanvon face terminal." & vbLf &
        "Start: mono Hanvon.exe PORT SERIAL [CLIENTIP [CLIENTPORT]]" & vbLf &
        "  listens on 127.0.0.1:PORT; pushes to CLIENTIP:CLIENTPORT (default port 9920) when CLIENTIP is given." & vbLf &
        "Lines on its input:" & vbLf &
        "  record ID          employee ID is recognised: a record at the terminal's clock, pushed" & vbLf &
        "  employee ID NAME   enrols (or enrols again) employee ID with a face, pushed" & vbLf &
        "  help               this text"

    Private Const CodePage As Integer = 65001
    Private Const Failed As String = "Return(result=""failed"")"
    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Public ReadOnly Port As Integer
    Public ReadOnly Serial As String
    Private ReadOnly ClientIP As String
    Private ReadOnly ClientPort As Integer
    Private Listener As Splash.TcpListenerPlus

    Private ReadOnly Store As New Object
    Private ReadOnly Employees As New SortedDictionary(Of ULong, List(Of KeyValuePair(Of String, String)))
    Private ReadOnly Records As New List(Of KeyValuePair(Of String, String)())
    Private ClockOffset As TimeSpan = TimeSpan.Zero

    Public Sub New(ByVal Port As Integer, ByVal Serial As String, Optional ByVal ClientIP As String = "", Optional ByVal ClientPort As Integer = 9920)
        Me.Port = Port
        Me.Serial = Serial
        Me.ClientIP = ClientIP
        Me.ClientPort = ClientPort
    End Sub

    Public Sub Start()
        Listener = New Splash.TcpListenerPlus(Net.IPAddress.Loopback, Port)
        AddHandler Listener.OnServerTaskRequest, AddressOf Serve
        Listener.StartListenThread(Nothing, 0, 600000)
    End Sub

    Private Function DeviceNow() As Date
        Return Now.Add(ClockOffset)
    End Function

    ''' <summary>One link: every command on it answered, until the client closes it.</summary>
    Private Sub Serve(ByVal Sender As Object, ByVal e As EventArgs)
        Dim S As Splash.NetworkStreamPlus = CType(Sender, Splash.NetworkStreamPlus)
        Do
            Dim Command As String = Nothing
            Try
                S.Read(Command, CodePage)
            Catch ex As Exception
                Exit Do
            End Try
            Dim Answer As String = Execute(Command)
            S.Write(Answer, CodePage)
            Console.WriteLine(Cut(Command) & " -> " & Cut(Answer))
        Loop
    End Sub

    Private Shared Function Cut(ByVal S As String) As String
        Return If(S.Length > 150, S.Substring(0, 150) & "...", S)
    End Function

    Private Shared Function Pairs(ByVal Fields As IEnumerable(Of KeyValuePair(Of String, String))) As String
        Return String.Join(" ", Fields.Select(Function(F) F.Key & "=""" & F.Value & """"))
    End Function

    Private Shared Function Success(ByVal Fields As IEnumerable(Of KeyValuePair(Of String, String))) As String
        Return "Return(result=""success""" & If(Fields.Any(), " " & Pairs(Fields), "") & ")"
    End Function

    Private Shared Function Pair(ByVal Key As String, ByVal Value As String) As KeyValuePair(Of String, String)
        Return New KeyValuePair(Of String, String)(Key, Value)
    End Function

    Private Shared Function Field(ByVal Fields As List(Of KeyValuePair(Of String, String)), ByVal Key As String) As String
        Return Fields.FirstOrDefault(Function(F) F.Key = Key).Value
    End Function

    ''' <summary>The answer to one command, from what the terminal holds.</summary>
    Public Function Execute(ByVal Command As String) As String
        Dim Open As Integer = Command.IndexOf("("c)
        If Open < 0 Then Return Failed
        Dim Name As String = Command.Substring(0, Open).Trim()
        Dim None As New List(Of KeyValuePair(Of String, String))
        Dim Id As ULong
        Dim HasId As Boolean = ULong.TryParse(Splash.FaceId_Item.GetKeyValue(Command, "id"), Id)
        SyncLock Store
            Select Case Name
                Case "GetDateTime"
                    Dim D As Date = DeviceNow()
                    Return Success({Pair("date", D.ToString("yyyy-MM-dd", Inv)), Pair("time", D.ToString("HH:mm:ss", Inv))})
                Case "SetDateTime"
                    Dim D As Date
                    If Not Date.TryParseExact(Splash.FaceId_Item.GetKeyValue(Command, "date") & " " & Splash.FaceId_Item.GetKeyValue(Command, "time"), "yyyy-MM-dd HH:mm:ss", Inv, DateTimeStyles.None, D) Then Return Failed
                    ClockOffset = D - Now
                    Return Success(None)
                Case "GetDeviceInfo"
                    Return Success({Pair("dev_id", Serial), Pair("edition", "1.0"), Pair("mac", String.Format("00:1B:00:00:{0:X2}:{1:X2}", (Port >> 8) And 255, Port And 255))})
                Case "GetOEMcode"
                    Return Success({Pair("OEMcode", "0")})
                Case "GetEmployeeID"
                    Return Success({Pair("total", Employees.Count.ToString())}.Concat(Employees.Keys.Select(Function(K) Pair("id", K.ToString()))))
                Case "GetEmployee"
                    If Not HasId OrElse Not Employees.ContainsKey(Id) Then Return Failed
                    Return Success({Pair("sn", Serial)}.Concat(Employees(Id)))
                Case "SetEmployee"
                    If Not HasId Then Return Failed
                    Employees(Id) = Regex.Matches(Command.Substring(Open), "\b([A-Za-z_]+)\s*=\s*""([^""]*)""").Cast(Of Match)().Select(Function(M) Pair(M.Groups(1).Value, M.Groups(2).Value)).ToList()
                    Return Success(None)
                Case "DeleteEmployee"
                    If Not HasId OrElse Not Employees.Remove(Id) Then Return Failed
                    Return Success(None)
                Case "DeleteAllEmployee"
                    Employees.Clear()
                    Return Success(None)
                Case "InitDeviceAdmin"
                    For Each E As List(Of KeyValuePair(Of String, String)) In Employees.Values
                        Dim I As Integer = E.FindIndex(Function(F) F.Key = "authority")
                        If I >= 0 Then E(I) = Pair("authority", "0X11")
                    Next
                    Return Success(None)
                Case "GetRecord"
                    Return Success({Pair("dev_id", Serial), Pair("total", Records.Count.ToString())}.Concat(Records.SelectMany(Function(R) R)))
                Case "DeleteAllRecord"
                    Records.Clear()
                    Return Success(None)
            End Select
        End SyncLock
        Return Failed
    End Function

    ''' <summary>
    ''' One line of the syntax in Usage; returns what the terminal did, for its console.
    ''' </summary>
    Public Function TypeLine(ByVal Line As String) As String
        Dim W() As String = If(Line, String.Empty).Trim().Split(New Char() {" "c, ControlChars.Tab}, 3, StringSplitOptions.RemoveEmptyEntries)
        If W.Length = 0 Then Return String.Empty
        Try
            Select Case W(0).ToLowerInvariant()
                Case "record"
                    Dim Id As ULong = CULng(W(1))
                    Dim R() As KeyValuePair(Of String, String)
                    SyncLock Store
                        If Not Employees.ContainsKey(Id) Then Return "No employee " & Id & "."
                        R = {Pair("time", DeviceNow().ToString("yyyy-MM-dd HH:mm:ss", Inv)), Pair("id", Id.ToString()), Pair("name", Field(Employees(Id), "name"))}
                        Records.Add(R)
                    End SyncLock
                    Return "Record " & Pairs(R) & " stored" & Push("Record", Pairs({R(1), R(2), R(0)}))
                Case "employee"
                    Dim Id As ULong = CULng(W(1))
                    Dim Name As String = W(2).Replace("""", "")
                    Dim E As New List(Of KeyValuePair(Of String, String)) From {
                        Pair("id", Id.ToString()), Pair("name", Name), Pair("authority", "0X11"), Pair("card_num", "0Xffffffff"), Pair("calid", "0"),
                        Pair("check_type", "face"), Pair("opendoor_type", "face"), Pair("password", ""),
                        Pair("face_data", BitConverter.ToString(Security.Cryptography.SHA1.Create().ComputeHash(Text.Encoding.UTF8.GetBytes(Id & " " & Name))).Replace("-", ""))}
                    SyncLock Store
                        Employees(Id) = E
                    End SyncLock
                    Return "Employee " & Pairs(E) & " enrolled" & Push("Employee", Pairs(E))
                Case "help"
                    Return Usage
            End Select
        Catch ex As Exception
            Return "Not understood (" & ex.Message & "). Type help."
        End Try
        Return "Not understood. Type help."
    End Function

    ''' <summary>Post(sn), the item, Quit, as ThirdAPI's listener reads them; how it went, for the console.</summary>
    Private Function Push(ByVal Kind As String, ByVal Item As String) As String
        If String.IsNullOrEmpty(ClientIP) Then Return "."
        Try
            Using Fi As New Splash.FaceId(ClientIP, ClientPort)
                Fi.ReceiveTimeout = 10000
                Dim Answer As String = Nothing
                Dim Code As Splash.FaceId_ErrorCode = Fi.Execute("Post" & Kind & "(sn=""" & Serial & """)", Answer, CodePage)
                If Code = Splash.FaceId_ErrorCode.Success Then Code = Fi.Execute(Kind & "(" & Item & ")", Answer, CodePage)
                If Code <> Splash.FaceId_ErrorCode.Success Then Return ", not pushed: " & Code.ToString() & " " & Answer
                Fi.GetNetworkStreamPlus().Write("Quit()", CodePage)
            End Using
            Return ", pushed to " & ClientIP & ":" & ClientPort & "."
        Catch ex As Exception
            Return ", not pushed: " & ex.Message
        End Try
    End Function
End Class
