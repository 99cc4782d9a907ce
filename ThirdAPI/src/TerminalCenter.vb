' Keeps a shared registry of terminal records, along with a parallel list of their serial numbers,
' and periodically checks whether each registered terminal can be reached. Callers add or update
' entries matched by IP or serial number, remove entries by IP, serial number or ID, and look up
' ID and in/out direction by serial number. Once ini starts the timer, CheckOnLine snapshots the
' registry and probes each entry. When an entry's online flag flips, RaiseOnLineChanged fetches
' MAC and firmware details for terminals that came online, then raises ConnectionStatusChanged.
Imports ThirdAPI.Dfn

Public Class TerminalCenter

#Region "属性及事件"
    Public Shared Event ConnectionStatusChanged(ByVal En As Entity.TerminalInfo)
    ''' <summary>
    ''' Every method here locks on this list before touching it or SerialNoList, so it guards both.
    ''' </summary>
    Private Shared TerList As New List(Of Entity.TerminalInfo)
    Friend Shared SerialNoList As New List(Of String)
    Shared connTimer As System.Threading.Timer = Nothing
    ''' <summary>
    ''' Exposed only through KeepaliveSecond; the probing code in this class does not read it.
    ''' </summary>
    Shared ReadOnly connTimeout As Integer = 150
    ''' <summary>
    ''' Milliseconds between probe rounds (150 seconds); the first round runs 5000 ms after ini.
    ''' </summary>
    Shared ReadOnly connInterval As Integer = 150000
#End Region


    Friend Shared Sub ini()
        ' Repeated ini calls reuse the existing timer instead of starting a second one.
        If IsNothing(connTimer) Then
            connTimer = New System.Threading.Timer(AddressOf CheckOnLine, Nothing, 5000, connInterval)
        End If
    End Sub

    Public Shared ReadOnly Property KeepaliveSecond() As Integer
        Get
            Return connTimeout
        End Get
    End Property


#Region "考勤机管理"

    Public Shared Sub AddTerminal(ByVal En As Entity.TerminalInfo)
        SyncLock (TerList)
            For Each Terminal In TerList
                ' An existing entry matches on IP first, otherwise on serial number; empty values
                ' on the stored entry never match, so a terminal with no IP and no serial is
                ' always appended.
                If Terminal.IPaddress = En.IPaddress AndAlso Not String.IsNullOrEmpty(Terminal.IPaddress) Then
                ElseIf Terminal.SerialNo = En.SerialNo AndAlso Not String.IsNullOrEmpty(Terminal.SerialNo) Then
                Else
                    Continue For
                End If

                If SerialNoList.Contains(Terminal.SerialNo) Then SerialNoList.Remove(Terminal.SerialNo)
                If Not SerialNoList.Contains(En.SerialNo) Then SerialNoList.Add(En.SerialNo)
                Terminal.IPaddress = En.IPaddress
                Terminal.SerialNo = En.SerialNo
                Terminal.TerminalID = En.TerminalID
                Terminal.DeviceType = En.DeviceType
                Terminal.InOut = En.InOut

                ' Only the first matching entry is updated; En itself is not stored in this case.
                Return
            Next

            TerList.Add(En)
            If Not SerialNoList.Contains(En.SerialNo) Then SerialNoList.Add(En.SerialNo)
        End SyncLock
    End Sub

    Public Shared Sub RemoveTerminalByIP(ByVal IP As String)
        SyncLock (TerList)
            ' Walking backwards keeps RemoveAt from shifting unvisited items, so every matching
            ' entry is removed.
            For n As Integer = TerList.Count - 1 To 0 Step -1
                With TerList(n)
                    If .IPaddress = IP Then
                        TerList.RemoveAt(n)
                        If SerialNoList.Contains(.SerialNo) Then SerialNoList.Remove(.SerialNo)
                    End If
                End With
            Next
        End SyncLock
    End Sub

    Public Shared Sub RemoveTerminalBySerialNo(ByVal SerialNo As String)
        SyncLock (TerList)
            For n As Integer = TerList.Count - 1 To 0 Step -1
                With TerList(n)
                    If .SerialNo = SerialNo Then
                        TerList.RemoveAt(n)
                        If SerialNoList.Contains(.SerialNo) Then SerialNoList.Remove(.SerialNo)
                    End If
                End With
            Next
        End SyncLock
    End Sub

    Public Shared Sub RemoveTerminalByTerminalID(ByVal TerminalID As Integer)
        SyncLock (TerList)
            For n As Integer = TerList.Count - 1 To 0 Step -1
                With TerList(n)
                    If .TerminalID = TerminalID Then
                        TerList.RemoveAt(n)
                        If SerialNoList.Contains(.SerialNo) Then SerialNoList.Remove(.SerialNo)
                    End If
                End With
            Next
        End SyncLock
    End Sub

    Public Shared Sub ClearTerminal()
        SyncLock (TerList)
            TerList.Clear()
            SerialNoList.Clear()
        End SyncLock
    End Sub

    Public Shared Function GetTerminalIDBySerialNo(ByVal SerialNo As String) As Integer
        SyncLock (TerList)
            ' The newest-first scan means that, with duplicate serial numbers, the last added
            ' entry wins; 0 means no match.
            For n As Integer = TerList.Count - 1 To 0 Step -1
                With TerList(n)
                    If .SerialNo = SerialNo Then
                        Return .TerminalID
                    End If
                End With
            Next
        End SyncLock
        Return 0
    End Function

    ''' <summary>
    ''' Log is left unchanged when no entry has this serial number.
    ''' </summary>
    Public Shared Sub UpdateLogInfoBySerialNo(ByVal SerialNo As String, ByRef Log As Entity.RecordLog)
        SyncLock (TerList)
            For n As Integer = TerList.Count - 1 To 0 Step -1
                With TerList(n)
                    If .SerialNo = SerialNo Then
                        Log.TerminalID = .TerminalID
                        Log.InOut = .InOut
                        Return
                    End If
                End With
            Next
        End SyncLock
    End Sub
#End Region


    Private Shared Sub CheckOnLine(ByVal obj As Object)
        Try
            ' Pausing the timer keeps slow probes from overlapping the next round; Finally
            ' restarts it even after an exception.
            connTimer.Change(-1, -1)
            Dim isOnline As Boolean
            Dim Terminals As Entity.TerminalInfo()
            ' Network probes run on a copy, so the lock is held only while copying.
            SyncLock (TerList)
                Terminals = TerList.ToArray()
            End SyncLock
            For n As Integer = Terminals.Length - 1 To 0 Step -1
                With Terminals(n)
                    ' Entries without an IP are marked offline without being probed.
                    If String.IsNullOrEmpty(.IPaddress) Then
                        If .IsOnline Then
                            .IsOnline = False
                            RaiseOnLineChanged(Terminals(n))
                        End If
                        Continue For
                    End If
                    ' Hanvon devices are checked through DataCenter using their port; every other
                    ' type is pinged.
                    Select Case .DeviceType
                        Case TypeOfTerminalDevice.Hanvon
                            isOnline = DataCenter.CheckOnline(.IPaddress, .Port, TypeOfTerminalDevice.Hanvon)
                        Case Else
                            isOnline = NetUtil.PingIP(.IPaddress)
                    End Select
                    If isOnline <> .IsOnline Then
                        .IsOnline = isOnline
                        RaiseOnLineChanged(Terminals(n))
                    End If
                End With
            Next
        Catch ex As Exception

        Finally
            connTimer.Change(connInterval, connInterval)
        End Try
    End Sub

    Private Shared Sub RaiseOnLineChanged(ByVal En As Entity.TerminalInfo)
        Try
            ' Details are fetched only on coming online; if the fetch fails, the event still
            ' fires. MAC colons become hyphens, so "AA:BB" becomes "AA-BB".
            If En.IsOnline Then
                Try
                    Dim ExePara As New Entity.ExecutePara
                    With ExePara
                        .IPaddress = En.IPaddress
                        .Port = En.Port
                    End With
                    Dim terinfo = DataCenter.GetTerminalInfo(ExePara, "")
                    If Not IsNothing(terinfo) Then
                        En.MacAddress = terinfo.MacAddress.Replace(":", "-")
                        En.FWVersion = terinfo.FWVersion
                    End If
                Catch ex As Exception

                End Try
            End If
            ' Handler exceptions are caught here, so they do not end the probe round.
            RaiseEvent ConnectionStatusChanged(En)
        Catch ex As Exception

        End Try
    End Sub

End Class
