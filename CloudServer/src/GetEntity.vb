Imports CloudServer.Dfn.CommandType
Imports System.Xml
Friend Class GetEntity

    Public Shared Function GetOne(ByVal Doc As XmlDocument, ByVal cmd As Dfn.CommandType) As iEntity

        Select Case cmd

            Case Login
                Return Get_ClientInfoEntity(Doc)
            Case SetParameters
                Return Get_0x04(Doc)
            Case OpenOneDoorWithVerify
                Return Get_0x43(Doc)
            Case QueryEntryLog
                Return Get_0x60(Doc)
            Case QueryUserFirstInLastOutLog
                Return Get_0x61(Doc)

        End Select

        Return Nothing
    End Function

    Public Shared Function GetInteger(ByVal Docu As XmlDocument, ByVal cmd As Dfn.CommandType) As Integer
        Select Case cmd

            Case Dfn.CommandType.OpenOneDoor
                Return Get_0x42(Docu)
        End Select
    End Function

    Public Shared Function GetNodeValue(ByVal myDoc As XmlDocument, ByVal NodeName As String) As String
        Dim Ele As XmlElement = myDoc.SelectSingleNode("lists/" & NodeName)
        If Not IsNothing(Ele) Then
            Return Ele.InnerText
        End If
        Return String.Empty
    End Function

    Private Shared Function ToSQLDateString(ByVal Dt As Date) As String
        Return Dt.ToString("yyyyMMdd")
    End Function

    Private Shared Function ToSQLText(ByVal Value As String) As String
        If Value Is Nothing Then Return String.Empty
        Return Value.Replace("'", "''")
    End Function

    Private Shared Function Get_ClientInfoEntity(ByVal Dc As XmlDocument) As iEntity
        Dim R As New Entity.ClientInfo
        With R
            .ChannelID = Guid.NewGuid.ToString
            .Account = GetNodeValue(Dc, "account")
            .Password = GetNodeValue(Dc, "password")
            Dim passtype As String = GetNodeValue(Dc, "password_type")
            If passtype = "0" Then
                .Password = Encrypt.EncryptString(.Password)
            End If
            .OSName = GetNodeValue(Dc, "client_os_name")
            Dim devicetype As String = GetNodeValue(Dc, "client_device_type")
            If devicetype = CStr(Dfn.ClientDeviceType.PC) Then
                .DeviceType = Dfn.ClientDeviceType.PC
            ElseIf devicetype = CStr(Dfn.ClientDeviceType.Android) Then
                .DeviceType = Dfn.ClientDeviceType.Android
            ElseIf devicetype = CStr(Dfn.ClientDeviceType.IOS) Then
                .DeviceType = Dfn.ClientDeviceType.IOS

            End If
            .DeviceSerialNo = GetNodeValue(Dc, "client_device_serialno")
            .OSVersion = GetNodeValue(Dc, "client_os_version")



            Dim receive_realtimelog As String = GetNodeValue(Dc, "receive_realtimelog")
            If receive_realtimelog = "1" Then
                .IsReceiveRealtimeLog = True
            Else
                .IsReceiveRealtimeLog = False
            End If

            .MacAddress = GetNodeValue(Dc, "mac_address")
            .OSName = GetNodeValue(Dc, "client_os_name")
            .OSName = GetNodeValue(Dc, "client_os_name")


            Dim receive_realtime_capturedimage As String = GetNodeValue(Dc, "receive_realtime_capturedimage")
            If receive_realtime_capturedimage = "1" Then
                .IsReceiveRealtimeCapturedImageLog = True
            Else
                .IsReceiveRealtimeCapturedImageLog = False
            End If


            Dim receive_terminalconnection_notification As String = GetNodeValue(Dc, "receive_terminalconnection_notification")
            If receive_terminalconnection_notification = "1" Then
                .IsReceiveTerminalConnectionNotification = True
            Else
                .IsReceiveTerminalConnectionNotification = False
            End If

            Dim receive_door_notification As String = GetNodeValue(Dc, "receive_door_statuschanged_notification")
            If receive_door_notification = "1" Then
                .IsReceiveDoorStatusChangedNofification = True
            Else
                .IsReceiveDoorStatusChangedNofification = False
            End If


            Dim str_eventfilters As String = GetNodeValue(Dc, "realtimelog_eventfilter")
            If Not String.IsNullOrEmpty(str_eventfilters) Then
                Dim arrevents As String()
                arrevents = str_eventfilters.Split("|")

                For Each str_event As String In arrevents
                    If String.IsNullOrEmpty(str_event) Then Continue For

                    If Not IsNumeric(str_event) Then Continue For

                    Dim logeventid As Integer = CInt(str_event)
                    If Not .LogEventFilter.Contains(logeventid) Then
                        .LogEventFilter.Add(logeventid)
                    End If
                Next

            End If

            If .LogEventFilter.Count > 0 Then
                .IsEventFilterEnabled = True
            Else
                .IsEventFilterEnabled = False
            End If

        End With

        Return R
    End Function

    Private Shared Function Get_0x04(ByVal Dc As XmlDocument) As iEntity
        Dim R As New Entity.SetParameter
        With R
            Dim update_eventfilter As String = GetNodeValue(Dc, "update_realtimelog_eventfilter")
            If update_eventfilter = "1" Then
                .UpdateEventFilter = True
                Dim str_eventfilters As String = GetNodeValue(Dc, "realtimelog_eventfilter")
                If Not String.IsNullOrEmpty(str_eventfilters) Then
                    Dim arrevents As String()
                    arrevents = str_eventfilters.Split("|")

                    For Each str_event As String In arrevents
                        If String.IsNullOrEmpty(str_event) Then Continue For

                        If Not IsNumeric(str_event) Then Continue For

                        Dim logeventid As Integer = CInt(str_event)
                        If Not .LogEventFilter.Contains(logeventid) Then
                            .LogEventFilter.Add(logeventid)
                        End If
                    Next

                End If
                If .LogEventFilter.Count > 0 Then
                    .IsEventFilterEnabled = True
                Else
                    .IsEventFilterEnabled = False
                End If
            Else
                .UpdateEventFilter = False
            End If

        End With

        Return R
    End Function

    Private Shared Function Get_0x42(ByVal Dc As XmlDocument) As Integer
        Dim id As String
        id = GetNodeValue(Dc, "doorid")
        If String.IsNullOrEmpty(id) Then Return 0

        If Not IsNumeric(id) Then Return 0
        Return CInt(id)
    End Function
    Private Shared Function Get_0x43(ByVal Dc As XmlDocument) As iEntity
        Dim R As New Entity.OpenOneDoorWithVerify
        With R
            R.DoorID = Get_0x42(Dc)
            R.Password = GetNodeValue(Dc, "password")

        End With

        Return R
    End Function


    Private Shared Function Get_0x60(ByVal Dc As XmlDocument) As iEntity
        Dim filter As String = String.Empty



        Dim terminalid As String = GetNodeValue(Dc, "terminalid")
        Select Case terminalid
            Case String.Empty

            Case Else
                Dim terminalnumber As Long
                If Long.TryParse(terminalid, terminalnumber) Then
                    filter = filter & " AND Doorlog.TerminalID=" & terminalnumber.ToString
                Else
                    filter = filter & " AND 1=0"
                End If
        End Select

        terminalid = GetNodeValue(Dc, "personvalue")
        Dim persontype As String = GetNodeValue(Dc, "persontype")
        Select Case persontype
            Case "1"

                filter = filter & " AND Doorlog.EmployeeID='" & ToSQLText(terminalid) & "'"
            Case "2"

                filter = filter & " AND Doorlog.CardNo='" & ToSQLText(terminalid) & "'"
            Case "3"

                filter = filter & " AND DoorLog.EmployeeID IN(SELECT EmployeeID FROM Person WHERE  Person.Name ='" & ToSQLText(terminalid) & "')"
            Case "4"

                filter = filter & " AND Doorlog.UserID='" & ToSQLText(terminalid) & "'"
            Case "5"

                filter = filter & " AND DoorLog.EmployeeID IN(SELECT EmployeeID FROM Person WHERE  Person.Department ='" & ToSQLText(terminalid) & "')"
        End Select
        terminalid = GetNodeValue(Dc, "datefrom")

        If Not String.IsNullOrEmpty(terminalid) Then
            Dim strdateto As String
            strdateto = GetNodeValue(Dc, "dateto")
            If Not String.IsNullOrEmpty(strdateto) Then
                Dim DateStart As DateTime
                Dim DateStop As Date
                If Not Date.TryParse(terminalid, DateStart) OrElse Not Date.TryParse(strdateto, DateStop) Then
                    filter = filter & " AND 1=0"
                ElseIf DateStart = DateStop Then
                    filter = filter & " AND DoorLog.[DateTime] >= '" & ToSQLDateString(DateStart) & "' AND DoorLog.[DateTime] <'" & ToSQLDateString(DateStart.AddDays(1)) & "'"
                Else
                    filter = filter & " AND DoorLog.[DateTime] >= '" & ToSQLDateString(DateStart) & "' AND DoorLog.[DateTime] <'" & ToSQLDateString(DateStop.AddDays(1)) & "'"
                End If
            End If
        End If

        Dim R As New Entity.CommonQuery
        R.FindStr = filter
        terminalid = GetNodeValue(Dc, "pageno")
        If Not String.IsNullOrEmpty(terminalid) AndAlso IsNumeric(terminalid) Then
            R.PageNo = CInt(terminalid)
        End If
        If R.PageNo <= 0 Then
            R.PageNo = 1
            R.PageSize = Integer.MaxValue
        Else
            terminalid = GetNodeValue(Dc, "pagesize")
            If Not String.IsNullOrEmpty(terminalid) AndAlso IsNumeric(terminalid) Then
                R.PageSize = CInt(terminalid)
            End If
            If R.PageSize <= 0 Then
                R.PageSize = 50
            End If
        End If

        Return R
    End Function


    Private Shared Function Get_0x61(ByVal Dc As XmlDocument) As iEntity
        Dim filter As String = String.Empty

        Dim terminalid As String = GetNodeValue(Dc, "personvalue")
        Dim persontype As String = GetNodeValue(Dc, "persontype")
        Select Case persontype
            Case "1"

                filter = filter & " AND Doorlog.EmployeeID='" & ToSQLText(terminalid) & "'"
            Case "2"

                filter = filter & " AND Doorlog.CardNo='" & ToSQLText(terminalid) & "'"
            Case "3"

                filter = filter & " AND DoorLog.EmployeeID IN(SELECT EmployeeID FROM Person WHERE  Person.Name ='" & ToSQLText(terminalid) & "')"
            Case "4"

                filter = filter & " AND Doorlog.UserID='" & ToSQLText(terminalid) & "'"
            Case "5"

                filter = filter & " AND DoorLog.EmployeeID IN(SELECT EmployeeID FROM Person WHERE  Person.Department ='" & ToSQLText(terminalid) & "')"
        End Select
        terminalid = GetNodeValue(Dc, "datefrom")

        If Not String.IsNullOrEmpty(terminalid) Then
            Dim strdateto As String
            strdateto = GetNodeValue(Dc, "dateto")
            If Not String.IsNullOrEmpty(strdateto) Then
                Dim DateStart As DateTime
                Dim DateStop As Date
                If Not Date.TryParse(terminalid, DateStart) OrElse Not Date.TryParse(strdateto, DateStop) Then
                    filter = filter & " AND 1=0"
                ElseIf DateStart = DateStop Then
                    filter = filter & " AND DoorLog.[DateTime] >= '" & ToSQLDateString(DateStart) & "' AND DoorLog.[DateTime] <'" & ToSQLDateString(DateStart.AddDays(1)) & "'"
                Else
                    filter = filter & " AND DoorLog.[DateTime] >= '" & ToSQLDateString(DateStart) & "' AND DoorLog.[DateTime] <'" & ToSQLDateString(DateStop.AddDays(1)) & "'"
                End If
            End If
        End If

        Dim r As New Entity.CommonQuery
        r.FindStr = filter
        terminalid = GetNodeValue(Dc, "pageno")
        If Not String.IsNullOrEmpty(terminalid) AndAlso IsNumeric(terminalid) Then
            r.PageNo = CInt(terminalid)
        End If
        If r.PageNo <= 0 Then
            r.PageNo = 1
            r.PageSize = Integer.MaxValue
        Else
            terminalid = GetNodeValue(Dc, "pagesize")
            If Not String.IsNullOrEmpty(terminalid) AndAlso IsNumeric(terminalid) Then
                r.PageSize = CInt(terminalid)
            End If
            If r.PageSize <= 0 Then
                r.PageSize = 50
            End If
        End If

        Return r
    End Function


End Class
