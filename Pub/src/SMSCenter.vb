' Sends SMS messages through the SMSNet library and spreads the load over a list of gateway
' entries read from XML settings. UpdateSetting loads the COM port, device type and gateway list
' and initializes SMSNet. Send picks the entry with the fewest sends, and SendByDeviceIP picks the
' entry whose IP matches. Both copy the chosen entry into an SMSNet.Para, add the phone and text,
' and pass it to doSend, which serializes library calls under LockObj. ItemList stays empty until
' UpdateSetting runs, either directly or through the ComPort getter.
Imports System.Xml
Imports SMSNet

Public Class SMSCenter
    Private Shared LockObj As New Object
    Private Shared DeviceType As Current.TypeOfDevice = Current.TypeOfDevice.Cowain
    ''' <summary>
    ''' Filled by UpdateSetting; the SendNumber counters on its items drive the least-used
    ''' selection.
    ''' </summary>
    Private Shared ItemList As List(Of IPItem) = New List(Of IPItem)

    Public Class IPItem
        Public IP As String = ""
        Public Port As Integer = 80
        Public Account As String = ""
        Public Password As String = ""
        ''' <summary>
        ''' Counts how often this entry was chosen when two or more entries exist; it is reset when
        ''' UpdateSetting rebuilds the list.
        ''' </summary>
        Public SendNumber As Integer = 0
    End Class
    Public Shared Function SendByDeviceIP(ByVal Phone As String, ByVal SMSText As String, ByVal deviceIP As String, ByRef ErrorMsg As String) As Boolean
        Dim P As SMSNet.Para = GetLoadingPara(deviceIP)
        If IsNothing(P) Then
            Return True
        End If

        With P
            .Content = SMSText
            .Phone = Phone
            ' For the device type configured as "0" (also the fallback), the configured COM port
            ' replaces the port taken from the gateway entry.
            If DeviceType = Current.TypeOfDevice.Cowain Then
                .Port = _ComPort
            End If

        End With
        Return doSend(P, ErrorMsg)
    End Function
    Public Shared Function Send(ByVal Phone As String, ByVal SMSText As String, ByRef ErrorMsg As String) As Boolean

        Dim P As SMSNet.Para = GetLoadingPara()

        If IsNothing(P) Then
            Return True
        End If

        With P
            .Content = SMSText
            .Phone = Phone
            If DeviceType = Current.TypeOfDevice.Cowain Then
                .Port = _ComPort
            End If
        End With

        Return doSend(P, ErrorMsg)

    End Function

    Private Shared Function doSend(ByVal P As SMSNet.Para, ByRef ErrorMsg As String) As Boolean
        Dim rv As Boolean
        SyncLock LockObj
            rv = SMSNet.Current.SendSMS(P, ErrorMsg)
        End SyncLock

        If Not rv Then
            If Not String.IsNullOrEmpty(ErrorMsg) Then
                ' On failure the server and phone are appended so the message shows which gateway
                ' and recipient failed, e.g. "err" becomes "err,<server>,<phone>".
                ErrorMsg &= "," & P.Server & "," & P.Phone
            Else
                ErrorMsg = P.Server & "," & P.Phone
            End If
        End If

        Return rv
    End Function

    Private Shared Function GetLoadingPara(Optional ByVal deviceIP As String = "") As SMSNet.Para

        Dim P As SMSNet.Para = Nothing

        ' Least-used selection: finds the smallest SendNumber, keeping the earliest entry on ties,
        ' and increments it under the lock. E.g. counts 3,1,1 pick the second entry and leave
        ' 3,2,1.
        If ItemList.Count > 1 Then
            Dim minItem As IPItem
            Dim i As Integer
            If String.IsNullOrEmpty(deviceIP) Then
                SyncLock LockObj
                    minItem = ItemList(0)
                    For i = 1 To ItemList.Count - 1
                        If minItem.SendNumber > ItemList(i).SendNumber Then
                            minItem = ItemList(i)
                        End If
                    Next
                    minItem.SendNumber = minItem.SendNumber + 1
                    P = New SMSNet.Para
                    With minItem
                        P.Password = .Password
                        P.Server = .IP
                        P.Port = .Port
                        P.UserName = .Account
                    End With
                End SyncLock
            Else
                SyncLock LockObj
                    For i = 0 To ItemList.Count - 1
                        ' Exact string match on IP; the first match wins and its counter is
                        ' incremented. If nothing matches, P stays Nothing.
                        If ItemList(i).IP = deviceIP Then
                            P = New SMSNet.Para
                            With ItemList(i)
                                P.Password = .Password
                                P.Server = .IP
                                P.Port = .Port
                                P.UserName = .Account
                                .SendNumber += 1
                            End With
                            Return P
                        End If
                    Next
                End SyncLock
            End If

        ElseIf ItemList.Count = 1 Then

            ' With a single entry it is used directly, deviceIP is ignored and the counter is not
            ' touched.
            P = New SMSNet.Para
            With ItemList(0)
                P.Password = .Password
                P.Server = .IP
                P.Port = .Port
                P.UserName = .Account
            End With

        End If

        Return P

    End Function

    Private Shared _ComPort As Integer = -1
    Public Shared Property ComPort() As Integer
        Get
            ' -1 means the settings are not yet loaded; the first read calls UpdateSetting, which
            ' also rebuilds ItemList and reinitializes SMSNet.
            If _ComPort = -1 Then
                UpdateSetting()
            End If
            Return _ComPort
        End Get
        Set(ByVal value As Integer)
            _ComPort = value
        End Set
    End Property

    Public Shared Sub UpdateSetting()

        Dim value = Func.GetNodeValue("LorrilorSMSAlarm/COMPort")
        ' A missing or non-numeric COM port becomes 0, which also stops the getter from reloading
        ' again.
        If IsNumeric(value) Then
            _ComPort = CInt(value)
        Else
            _ComPort = 0
        End If

        value = Func.GetNodeValue("LorrilorSMSAlarm/DeviceType")
        ' Only "1" selects the second device type; any other value, including a missing one, uses
        ' the default.
        Select Case value
            Case "0"
                DeviceType = Current.TypeOfDevice.Cowain
            Case "1"
                DeviceType = Current.TypeOfDevice.Siemens
            Case Else
                DeviceType = Current.TypeOfDevice.Cowain
        End Select

        SMSNet.Current.ini(DeviceType)

        ItemList.Clear()

        Dim Element As XmlElement = Func.GetXMLElement("LorrilorSMSAlarm/CYTList")
        If Not IsNothing(Element) Then
            ' Each child element of CYTList becomes one entry; a missing IP, Port, Account or
            ' Password child, or a non-numeric Port, throws here and leaves the list partly
            ' filled.
            For Each row As XmlElement In Element.SelectNodes("*")
                Dim item As New IPItem
                item.IP = row.SelectSingleNode("IP").InnerText
                item.Port = CInt(row.SelectSingleNode("Port").InnerText)
                item.Account = row.SelectSingleNode("Account").InnerText
                item.Password = row.SelectSingleNode("Password").InnerText
                ItemList.Add(item)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Returns the live list, so callers' changes affect selection directly.
    ''' </summary>
    Public Shared ReadOnly Property IPItemList As List(Of IPItem)
        Get
            Return ItemList
        End Get
    End Property

End Class
