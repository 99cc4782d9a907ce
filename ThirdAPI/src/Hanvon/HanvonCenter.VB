Imports FaceId
Namespace Hanvon
Class HanvonCenter
    Public ReadOnly DeviceCodePage As Integer = 65001
    Private TcpServer As Splash.TcpListenerPlus = Nothing
    Private DicIPTime As New Dictionary(Of String, Date)
    Private strCommonReturnSuccess As String = "Return(result=""success"")"
    Public Function StartListen(ByVal P As Entity.ListenPara, ByRef Msg As String) As Boolean
        Dim ProcessName As String = "启动监听"
        Try
            Me.TcpServer = New Splash.TcpListenerPlus(Net.IPAddress.Parse(P.IPaddress), P.Port)
            AddHandler Me.TcpServer.OnServerTaskRequest, AddressOf Me.OnServerTaskProcess
            TcpServer.StartListenThread(Nothing, 0, 600000)
            Return True
        Catch ex As Exception
            Msg = ex.Message
            Return False
        End Try
    End Function
    Public Sub StopListen()
        If Not Me.TcpServer Is Nothing Then
            Me.TcpServer.Stop()
            Me.TcpServer = Nothing
        End If
    End Sub

    Public Function GetAllEmployees(ByVal P As Entity.ExecutePara, ByRef Msg As String) As List(Of Entity.UserData)
        Dim ProcessName As String = "采集人员信息"
        Dim ret As List(Of Entity.UserData) = Nothing
        Try
            Using Fi As New Splash.FaceId(P.IPaddress, P.Port)
                Dim RetStr As String = String.Empty
                Dim ResultCode As Splash.FaceId_ErrorCode
                ResultCode = Fi.Execute("GetEmployeeID()", RetStr, Me.DeviceCodePage)
                If ResultCode = Splash.FaceId_ErrorCode.Success Then
                    Me.UpdateIPTime(P.IPaddress, P.Port)
                    Dim ItemAry() As Splash.FaceId_Item = Splash.FaceId_Item.GetAllItems(RetStr)
                    Select Case IsNothing(ItemAry)
                        Case False
                            ret = New List(Of Entity.UserData)
                            For Each ItemOne As Splash.FaceId_Item In ItemAry

                                Select Case ItemOne.Name
                                    Case "id"
                                        ResultCode = Fi.Execute("GetEmployee(id=""" & ItemOne.Value & """)", RetStr, Me.DeviceCodePage)
                                        Select Case ResultCode
                                            Case Splash.FaceId_ErrorCode.Success
                                                Dim UserIDLong As ULong = CULng(ItemOne.Value)
                                                Dim NewUserData As New Entity.UserData
                                                With NewUserData
                                                    .UserID = UserIDLong
                                                    .UserName = Splash.FaceId_Item.GetKeyValue(RetStr, "name")
                                                    If IsNothing(.UserName) Then .UserName = String.Empty
                                                    .TerminalDeviceType = Dfn.TypeOfTerminalDevice.Hanvon
                                                    .CardNo = Splash.FaceId_Item.GetKeyValue(RetStr, "card_num")
                                                    If (.CardNo = "0Xffffffff") Then
                                                        .CardNo = String.Empty
                                                    ElseIf Not String.IsNullOrEmpty(.CardNo) Then
                                                        .CardNo = .CardNo.Substring(2)
                                                        .CardNo = Convert.ToUInt64(.CardNo, 16).ToString
                                                    End If
                                                    If Not String.IsNullOrEmpty(.CardNo) Then .CardNo = Me.ReverseCardNo(.CardNo)
                                                    Dim s As Integer = RetStr.IndexOf("id=")
                                                    RetStr = RetStr.Substring(s)
                                                    If RetStr.EndsWith(")") Then RetStr = RetStr.Substring(0, RetStr.Length - 1)
                                                    .FaceDataString = RetStr
                                                End With
                                                ret.Add(NewUserData)
                                        End Select
                                End Select
                            Next
                            Return ret
                        Case True
                            Msg = "Get item list error"
                    End Select

                Else
                    Msg = RetStr
                End If
            End Using
        Catch ex As Exception
            Msg = ex.Message
            Return Nothing
        End Try
        Return ret
    End Function
    Public Function GetOneEmployee(ByVal P As Entity.ExecutePara, ByRef Msg As String) As Entity.UserData
        Dim ProcessName As String = "采集人员信息"
        Try
            Using Fi As New Splash.FaceId(P.IPaddress, P.Port)
                Dim RetStr As String = String.Empty
                Dim ResultCode As Splash.FaceId_ErrorCode
                ResultCode = Fi.Execute("GetEmployee(id=""" & P.Para1 & """)", RetStr, Me.DeviceCodePage)
                If ResultCode = Splash.FaceId_ErrorCode.Success Then
                    Me.UpdateIPTime(P.IPaddress, P.Port)

                    Dim UserIDLong As ULong = CULng(P.Para1)
                    Dim NewUserData As New Entity.UserData
                    With NewUserData
                        .UserID = UserIDLong
                        .UserName = Splash.FaceId_Item.GetKeyValue(RetStr, "name")
                        .TerminalDeviceType = Dfn.TypeOfTerminalDevice.Hanvon
                        .TerminalSerialNo = Splash.FaceId_Item.GetKeyValue(RetStr, "sn")
                        Dim s As Integer = RetStr.IndexOf("id=")
                        RetStr = RetStr.Substring(s)
                        If RetStr.EndsWith(")") Then RetStr = RetStr.Substring(0, RetStr.Length - 1)
                        .FaceDataString = RetStr
                    End With
                    Return NewUserData
                Else
                    Msg = RetStr
                End If
            End Using
        Catch ex As Exception
            Msg = ex.Message
            Return Nothing
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' 登记人员信息
    ''' </summary>
    Public Function RegisterOneEmployee(ByVal P As Entity.ExecutePara, ByRef Msg As String) As Boolean
        Dim ProcessName As String = "登记人员信息"
        Try
            Using Fi As New Splash.FaceId(P.IPaddress, P.Port)
                Dim RetStr As String = String.Empty
                Dim ResultCode As Splash.FaceId_ErrorCode
                ResultCode = Fi.Execute("SetEmployee(""" & P.Para1 & """)", RetStr, Me.DeviceCodePage)
                If ResultCode = Splash.FaceId_ErrorCode.Success Then
                    Me.UpdateIPTime(P.IPaddress, P.Port)
                    Return True
                Else
                    Msg = RetStr
                End If
            End Using
        Catch ex As Exception
            Msg = ex.Message
        End Try
        Return False
    End Function
    ''' <summary>
    ''' 删除指定人员信息
    ''' </summary>
    Public Function DeleteOneEmployee(ByVal P As Entity.ExecutePara, ByRef Msg As String) As Boolean
        Dim ProcessName As String = "删除指定人员信息"
        Try
            Using Fi As New Splash.FaceId(P.IPaddress, P.Port)
                Dim RetStr As String = String.Empty
                Dim ResultCode As Splash.FaceId_ErrorCode
                ResultCode = Fi.Execute("DeleteEmployee(id=""" & P.Para1 & """)", RetStr, Me.DeviceCodePage)
                If ResultCode = Splash.FaceId_ErrorCode.Success Then
                    Me.UpdateIPTime(P.IPaddress, P.Port)
                    Return True
                Else
                    Msg = RetStr
                End If
            End Using
        Catch ex As Exception
            Msg = ex.Message
        End Try
        Return False
    End Function
    ''' <summary>
    ''' 删除所有人员信息
    ''' </summary>
    Public Function ClearAllEmployees(ByVal P As Entity.ExecutePara, ByRef Msg As String) As Boolean
        Dim ProcessName As String = "删除所有人员信息"
        Try
            Using Fi As New Splash.FaceId(P.IPaddress, P.Port)
                Dim RetStr As String = String.Empty
                Dim ResultCode As Splash.FaceId_ErrorCode
                ResultCode = Fi.Execute("DeleteAllEmployee()", RetStr, Me.DeviceCodePage)
                If ResultCode = Splash.FaceId_ErrorCode.Success Then
                    Me.UpdateIPTime(P.IPaddress, P.Port)
                    Return True
                Else
                    Msg = RetStr
                End If
            End Using
        Catch ex As Exception
            Msg = ex.Message
        End Try
        Return False
    End Function
    ''' <summary>
    ''' 获取终端信息
    ''' </summary>
    Public Function GetTerminalInfo(ByVal P As Entity.ExecutePara, ByRef Msg As String) As Entity.TerminalInfo

        Try
            Using Fi As New Splash.FaceId(P.IPaddress, P.Port)
                Dim RetStr As String = String.Empty
                Dim FunctionString As String = "GetDeviceInfo()"
                Dim ResultCode As Splash.FaceId_ErrorCode
                ResultCode = Fi.Execute(FunctionString, RetStr, Me.DeviceCodePage)

                If ResultCode = Splash.FaceId_ErrorCode.Success Then
                    Me.UpdateIPTime(P.IPaddress, P.Port)
                    Dim RetOne As New Entity.TerminalInfo
                    With RetOne
                        .FWVersion = Splash.FaceId_Item.GetKeyValue(RetStr, "edition")
                        .SerialNo = Splash.FaceId_Item.GetKeyValue(RetStr, "dev_id")
                        .MacAddress = Splash.FaceId_Item.GetKeyValue(RetStr, "mac")
                    End With
                    Return RetOne
                Else
                    Msg = RetStr
                End If
            End Using
        Catch ex As Exception
            Msg = ex.Message
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' 设置日期时间
    ''' </summary>
    Public Function SetTerminalDateTime(ByVal P As Entity.ExecutePara, ByRef Msg As String) As Boolean
        Dim ProcessName As String = "设置终端日期时间"
        Try
            Using Fi As New Splash.FaceId(P.IPaddress, P.Port)
                Dim RetStr As String = String.Empty
                Dim NowTime As Date = CDate(P.Para1)
                Dim FunctionString As String = "SetDateTime(date=""" & NowTime.ToString("yyyy-MM-dd") & """ time=""" & NowTime.ToString("HH:mm:ss") & """)"
                Dim ResultCode As Splash.FaceId_ErrorCode
                ResultCode = Fi.Execute(FunctionString, RetStr, Me.DeviceCodePage)
                If ResultCode = Splash.FaceId_ErrorCode.Success Then
                    Me.UpdateIPTime(P.IPaddress, P.Port)
                    Return True
                Else
                    Msg = RetStr
                End If
            End Using
        Catch ex As Exception
            Msg = ex.Message
        End Try
        Return False
    End Function
    ''' <summary>
    ''' 获取日期时间
    ''' </summary>
    Public Function GetTerminalDateTime(ByVal P As Entity.ExecutePara, ByRef ReturnDateTime As DateTime, ByRef Msg As String) As Boolean
        Try
            Using Fi As New Splash.FaceId(P.IPaddress, P.Port)
                Dim RetStr As String = String.Empty
                Dim ResultCode As Splash.FaceId_ErrorCode
                ResultCode = Fi.Execute("GetDateTime()", RetStr, Me.DeviceCodePage)
                If ResultCode = Splash.FaceId_ErrorCode.Success Then
                    Me.UpdateIPTime(P.IPaddress, P.Port)
                    ReturnDateTime = Date.ParseExact(Splash.FaceId_Item.GetKeyValue(RetStr, "date") & " " & Splash.FaceId_Item.GetKeyValue(RetStr, "time"), "yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
                    Return True
                Else
                    Msg = RetStr
                End If
            End Using
        Catch ex As Exception
            Msg = ex.Message
        End Try
        Return False
    End Function
    Public Function GetOEMCode(ByVal P As Entity.ExecutePara, ByRef Result As String) As Boolean
        Dim ProcessName As String = "获取OEM编号"
        Try
            Using Fi As New Splash.FaceId(P.IPaddress, P.Port)
                Dim RetStr As String = String.Empty
                Dim ResultCode As Splash.FaceId_ErrorCode
                ResultCode = Fi.Execute("GetOEMcode()", RetStr, Me.DeviceCodePage)
                If ResultCode = Splash.FaceId_ErrorCode.Success Then
                    Me.UpdateIPTime(P.IPaddress, P.Port)
                    Result = Splash.FaceId_Item.GetKeyValue(RetStr, "OEMcode")
                    Return True
                Else
                    Result = ResultCode.ToString
                    Return False
                End If
            End Using
        Catch ex As Exception
            Result = ex.Message
        End Try
        Return False
    End Function
    ''' <summary>
    ''' 清除管理员身份
    ''' </summary>
    Public Function ClearAdmin(ByVal P As Entity.ExecutePara, ByRef Msg As String) As Boolean
        Dim ProcessName As String = "清除管理员身份"
        Try
            Using Fi As New Splash.FaceId(P.IPaddress, P.Port)
                Dim RetStr As String = String.Empty
                Dim ResultCode As Splash.FaceId_ErrorCode
                ResultCode = Fi.Execute("InitDeviceAdmin()", RetStr, Me.DeviceCodePage)
                If ResultCode = Splash.FaceId_ErrorCode.Success Then
                    Me.UpdateIPTime(P.IPaddress, P.Port)
                    Return True
                Else
                    Msg = ResultCode.ToString
                End If
            End Using
        Catch ex As Exception
            Msg = ex.Message
        End Try
        Return False
    End Function

    ''' <summary>
    ''' 获取日志
    ''' </summary>
    Public Function GetDoorLogs(ByVal P As Entity.ExecutePara, ByRef Msg As String) As List(Of Entity.RecordLog)
        Dim ProcessName As String = "获取终端记录"
        Dim ret As New List(Of Entity.RecordLog)
        Try
            Using Fi As New Splash.FaceId(P.IPaddress, P.Port)
                Dim RetStr As String = String.Empty
                Dim ResultCode As Splash.FaceId_ErrorCode
                ResultCode = Fi.Execute("GetRecord()", RetStr, Me.DeviceCodePage)

                If ResultCode = Splash.FaceId_ErrorCode.Success Then
                    Me.UpdateIPTime(P.IPaddress, P.Port)
                    Dim TerminalSerialNo As String = Splash.FaceId_Item.GetKeyValue(RetStr, "dev_id")
                    Dim TerminalID As String = TerminalCenter.GetTerminalIDBySerialNo(TerminalSerialNo)
                    Dim RecordsCount As Integer = Splash.FaceId_Item.GetKeyValue(RetStr, "total")
                    Dim ItemAry() As Splash.FaceId_Item = Splash.FaceId_Item.GetAllItems(RetStr)
                    Select Case IsNothing(ItemAry)
                        Case False
                            If RecordsCount <= 0 Then
                                Return ret
                            End If
                            Dim NewLogData As Entity.RecordLog = Nothing
                            For Each ItemOne As Splash.FaceId_Item In ItemAry
                                Select Case ItemOne.Name
                                    Case "time"
                                        If Not IsNothing(NewLogData) Then
                                            ret.Add(NewLogData)
                                        End If
                                        NewLogData = New Entity.RecordLog()
                                        With NewLogData
                                            .TerminalDeviceType = Dfn.TypeOfTerminalDevice.Hanvon
                                            .TerminalSerialNo = TerminalSerialNo
                                            TerminalCenter.UpdateLogInfoBySerialNo(TerminalSerialNo, NewLogData)
                                            .TerminalID = TerminalID
                                            .EntryDate = ItemOne.Value
                                        End With
                                    Case "id"
                                        NewLogData.UserID = CULng(ItemOne.Value)
                                    Case "name"
                                        NewLogData.UserName = ItemOne.Value
                                    Case "authority"
                                        Dim Authority As String = ItemOne.Value
                                    Case "card_src"
                                        Dim CardSource As String = ItemOne.Value
                                End Select
                            Next
                            If Not IsNothing(NewLogData) Then
                                ret.Add(NewLogData)
                            End If
                        Case True
                            Msg = "Get item list error"
                    End Select
                Else
                    Msg = RetStr
                End If
            End Using
        Catch ex As Exception
            Msg = ex.Message
            Return Nothing
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' 删除所有日志
    ''' </summary>
    Public Function ClearAllDoorLogs(ByVal P As Entity.ExecutePara, ByRef Msg As String) As Boolean
        Dim ProcessName As String = "删除所有日志"
        Try
            Using Fi As New Splash.FaceId(P.IPaddress, P.Port)
                Dim RetStr As String = String.Empty
                Dim ResultCode As Splash.FaceId_ErrorCode
                ResultCode = Fi.Execute("DeleteAllRecord()", RetStr, Me.DeviceCodePage)

                If ResultCode = Splash.FaceId_ErrorCode.Success Then
                    Me.UpdateIPTime(P.IPaddress, P.Port)
                    Return True
                Else
                    Msg = RetStr
                End If
            End Using
        Catch ex As Exception
            Msg = ex.Message
        End Try
        Return False
    End Function
    ''' <summary>
    ''' 检测在线
    ''' </summary>
    Public Function CheckOnline(ByVal IP As String, ByVal Port As Integer) As Boolean
        Try
            Dim IPPort As String = String.Concat(IP, ":", Port.ToString)
            If Me.DicIPTime.ContainsKey(IPPort) Then
                If DateDiff(DateInterval.Second, Me.DicIPTime(IPPort), Now) <= TerminalCenter.KeepaliveSecond Then Return True
            End If
            Dim IsOnline As Boolean = False
            Try
                Using Fi As New Splash.FaceId(IP, Port)
                    Dim RetStr As String = String.Empty
                    Dim FunctionString As String = "GetDateTime()"
                    Dim ResultCode As Splash.FaceId_ErrorCode
                    ResultCode = Fi.Execute(FunctionString, RetStr, Me.DeviceCodePage)
                    If ResultCode = Splash.FaceId_ErrorCode.Success Then
                        Me.UpdateIPTime(IP, Port)
                        IsOnline = True
                    Else
                        IsOnline = False
                    End If
                End Using
            Catch ex As Exception
            Finally
                If IsOnline = False Then
                    IsOnline = NetUtil.PingIP(IP)
                End If
            End Try
            Return IsOnline
        Catch ex As Exception

        End Try
        Return False
    End Function
    Private Sub OnServerTaskProcess(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            Dim CurrentServer As Splash.NetworkStreamPlus = CType(Sender, Splash.NetworkStreamPlus)
            Dim ReceiveString As String = String.Empty
            Dim TerminalSerialNo As String = String.Empty
            Do
                Try
                    CurrentServer.Read(ReceiveString, Me.DeviceCodePage)
                    If ReceiveString.StartsWith("PostRecord") Then
                        CurrentServer.Write("Return(result=""success"" postphoto=""false"")", Me.DeviceCodePage)
                        TerminalSerialNo = Splash.FaceId_Item.GetKeyValue(ReceiveString, "sn")
                    ElseIf ReceiveString.StartsWith("Record") Then
                        CurrentServer.Write(Me.strCommonReturnSuccess, Me.DeviceCodePage)
                        If Not TerminalCenter.SerialNoList.Contains(TerminalSerialNo) Then Continue Do
                        Try
                            Dim NewLogData As New Entity.RecordLog
                            With NewLogData
                                .UserID = CULng(Splash.FaceId_Item.GetKeyValue(ReceiveString, "id"))
                                .UserName = Splash.FaceId_Item.GetKeyValue(ReceiveString, "name")
                                .EntryDate = CDate(Splash.FaceId_Item.GetKeyValue(ReceiveString, "time"))
                                .TerminalDeviceType = Dfn.TypeOfTerminalDevice.Hanvon
                                .TerminalSerialNo = TerminalSerialNo
                                TerminalCenter.UpdateLogInfoBySerialNo(TerminalSerialNo, NewLogData)
                            End With
                            DataCenter.RaiseRealtimeDoorlog(NewLogData)
                        Catch ex As Exception

                        End Try

                    ElseIf ReceiveString.StartsWith("PostEmployee") Then
                        CurrentServer.Write(Me.strCommonReturnSuccess, Me.DeviceCodePage)
                        TerminalSerialNo = Splash.FaceId_Item.GetKeyValue(ReceiveString, "sn")
                    ElseIf ReceiveString.StartsWith("Employee") Then
                        CurrentServer.Write(Me.strCommonReturnSuccess, Me.DeviceCodePage)
                        If Not TerminalCenter.SerialNoList.Contains(TerminalSerialNo) Then Continue Do
                        Dim NewUserData As New Entity.UserData
                        With NewUserData
                            .UserID = CULng(Splash.FaceId_Item.GetKeyValue(ReceiveString, "id"))
                            .UserName = Splash.FaceId_Item.GetKeyValue(ReceiveString, "name")
                            .TerminalSerialNo = TerminalSerialNo
                            .TerminalDeviceType = Dfn.TypeOfTerminalDevice.Hanvon
                            Dim s As Integer = ReceiveString.IndexOf("id=")
                            ReceiveString = ReceiveString.Substring(s)
                            If ReceiveString.EndsWith(")") Then ReceiveString = ReceiveString.Substring(0, ReceiveString.Length - 1)
                            .FaceDataString = ReceiveString
                        End With
                        DataCenter.RaiseUserData(NewUserData)
                    ElseIf ReceiveString.StartsWith("Quit") Then
                        Exit Do
                    End If
                Catch ex As Exception
                    Exit Do
                End Try
            Loop
        Catch ex As Exception

        End Try

    End Sub
    Public Function ReverseCardNo(ByVal CardNo As String) As String
        Dim ReverseHex As String = Hex(CardNo).ToLower.PadLeft(8, "0")
        Dim ValueString As String = String.Empty
        For i = 7 To 0 Step -2
            ValueString = ValueString & ReverseHex.Substring(i - 1, 2)
        Next
        Return Convert.ToUInt32(ValueString, 16).ToString
    End Function
    ''' <summary>
    ''' 更新访问时间
    ''' </summary>
    Private Sub UpdateIPTime(ByVal IP As String, ByVal Port As Integer)
        Try
            Dim IPPort As String = String.Concat(IP, ":", Port.ToString)
            If Me.DicIPTime.ContainsKey(IPPort) Then
                Me.DicIPTime(IPPort) = Now
            Else
                Me.DicIPTime.Add(IPPort, Now)
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
End Namespace
