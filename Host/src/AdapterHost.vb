''' <summary>
''' Tracks connected terminals and uses that list to shape outgoing commands before handing them to
''' the socket client. Terminals keeps one shared dictionary keyed by TerminalID, filled and emptied
''' by socket-client events and guarded by a lock on the dictionary itself. SendingQueue.Send reads
''' a terminal's family from that table to choose how a RegisterModifyUserData payload is built,
''' then forwards it. Terminals.ini must run before terminal events arrive; until the table holds a
''' terminal, lookups report Unkown and its user-data payloads take the default branch.
''' </summary>
Public Class SendingQueue

    ''' <summary>
    ''' Wraps one command for the socket client. Only RegisterModifyUserData has its payload reshaped
    ''' to fit the target terminal's model; every other command sends the request bytes
    ''' unchanged.
    ''' </summary>
    Public Shared Sub Send(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        ' Channel, command and terminal are copied straight across; only BytesData depends on the
        ' command and model below.
        Dim En As New Defpub.Entity.ClientDataTransfer
        En.ChannelID = Ea.ChannelID
        En.Command = Ea.CommandType
        En.TerminalID = Ea.TerminalID

        Select Case Ea.CommandType
            Case TaldaLia.Define.CommandType.RegisterModifyUserData '更新员工数据包含员工和卡，员工和指纹，员工和人脸
                Dim UserRequest As TaldaLia.Request.RegisterModifyUserDataRequest
                ' Model type comes from the live table, so a terminal not yet reported, or one
                ' dropped after a server disconnect, yields Unkown and falls to Case Else.
                Select Case Terminals.GetModelType(Ea.TerminalID)
                    Case Terminals.ModelType.DORTAVO, Terminals.ModelType.WebPass
                        En.BytesData = Ea.Request.ByteData
                    Case Terminals.ModelType.TA
                        ' Ea.Request is converted to the user-data request type here, so this
                        ' command must carry that request type.
                        UserRequest = Ea.Request
                        En.BytesData = UserRequest.GetBytesDataOfTA
                    Case Terminals.ModelType.AC
                        UserRequest = Ea.Request
                        En.BytesData = UserRequest.GetBytesDataOfAC
                    Case Terminals.ModelType.FVein
                        Dim Req As TaldaLia.Request.RegisterModifyUserDataRequest = Ea.Request
                        En.BytesData = Req.GetBytesDataWithEmployeeIDAndFVein
                    Case Else
                        UserRequest = Ea.Request
                        ' Case Else covers BF830W, BF630W, BFMini, Biosense, BF670W, BF870W and
                        ' Unkown; for a terminal missing from the table GetModelID passes 0.
                        En.BytesData = UserRequest.GetBytesDataWithEmployeeID(Terminals.GetModelID(Ea.TerminalID))
                End Select
            Case Else
                En.BytesData = Ea.Request.ByteData
        End Select
        ToSend(En)
    End Sub
    ''' <summary>
    ''' Single hand-off point to the socket client's own queue.
    ''' </summary>
    Private Shared Sub ToSend(ByVal En As Defpub.Entity.ClientDataTransfer)
        sckClient.SendingQueue.Send(En)
    End Sub
End Class
Friend Class Terminals


    ''' <summary>
    ''' Holds the last record seen per TerminalID and doubles as the lock object for every read and
    ''' write in this class.
    ''' </summary>
    Private Shared TerCollection As New Dictionary(Of Integer, Defpub.Entity.Terminal)
    ''' <summary>
    ''' Each handler is removed before it is added, so calling ini more than once leaves one
    ''' subscription per event instead of duplicates.
    ''' </summary>
    Friend Shared Sub ini()

        RemoveHandler sckClient.Events.OnTerminalConnected, AddressOf HandleConnected
        AddHandler sckClient.Events.OnTerminalConnected, AddressOf HandleConnected
        RemoveHandler sckClient.Events.OnTerminalDisconnected, AddressOf HandleDisconnected
        AddHandler sckClient.Events.OnTerminalDisconnected, AddressOf HandleDisconnected
        RemoveHandler sckClient.Events.OnTerminalListArrival, AddressOf HandleGetTerminalList
        AddHandler sckClient.Events.OnTerminalListArrival, AddressOf HandleGetTerminalList
        RemoveHandler sckClient.Events.OnServerDisconnected, AddressOf HandleServerDisconnected
        AddHandler sckClient.Events.OnServerDisconnected, AddressOf HandleServerDisconnected

        ' Gives the TaldaLia library a way to look up model types from this live list.
        TaldaLia.Service.DataCarrier.HostFunc = New DortavoHelper
    End Sub

    Private Shared Sub HandleDisconnected(ByVal En As Defpub.Entity.Terminal)
        ' The lock keeps removal from racing GetModelType on another thread; any exception is
        ' caught and ignored.
        SyncLock TerCollection
            Try
                If TerCollection.ContainsKey(En.TerminalID) Then
                    TerCollection.Remove(En.TerminalID)
                End If
            Catch ex As Exception

            End Try

        End SyncLock
    End Sub
    Private Shared Sub HandleConnected(ByVal En As Defpub.Entity.Terminal)

        SyncLock TerCollection
            Try
                ' Removing first lets the newest record replace an older one, since Dictionary.Add
                ' throws on an existing key.
                If TerCollection.ContainsKey(En.TerminalID) Then
                    TerCollection.Remove(En.TerminalID)

                End If
                TerCollection.Add(En.TerminalID, En)
            Catch ex As Exception

            End Try

        End SyncLock
    End Sub
    Private Shared Sub HandleGetTerminalList(ByVal lst As List(Of Defpub.Entity.Terminal))

        SyncLock TerCollection
            Try
                ' Entries are merged: terminals absent from lst stay in the table, and an
                ' exception partway leaves the entries already added in place.
                For Each En As Defpub.Entity.Terminal In lst
                    If TerCollection.ContainsKey(En.TerminalID) Then
                        TerCollection.Remove(En.TerminalID)
                    End If
                    TerCollection.Add(En.TerminalID, En)

                Next
            Catch ex As Exception

            End Try

        End SyncLock
    End Sub

    Private Shared Sub HandleServerDisconnected()
        SyncLock TerCollection
            Try
                ' After this every lookup returns Unkown and GetModelID returns 0 until a connect
                ' or list event refills the table.
                TerCollection.Clear()
            Catch ex As Exception

            End Try

        End SyncLock

    End Sub
    Public Shared Function GetModelType(ByVal Tid As Integer) As ModelType
        SyncLock TerCollection
            If TerCollection.ContainsKey(Tid) Then
                ' Hardware ModelIDs are grouped into families. For example, 12 gives DORTAVO and
                ' 38 gives TA.
                Select Case TerCollection(Tid).ModelID
                    ' ModelIDs outside these cases, such as 22, give Unkown; 47 or 48 gives FVein.
                    Case 0, 1, 2, 10 To 16
                        Return ModelType.DORTAVO
                    Case 20 To 21
                        Return ModelType.WebPass
                    Case 30
                        Return ModelType.BF830W
                    Case 31
                        Return ModelType.BF630W
                    Case 32
                        Return ModelType.BFMini
                    Case 33
                        Return ModelType.Biosense
                    Case 34
                        Return ModelType.BF670W
                    Case 35
                        Return ModelType.BF870W
                    Case 36, 38
                        Return ModelType.TA
                    Case 37, 39
                        Return ModelType.AC
                    Case 47, 48
                        Return ModelType.FVein
                    Case Else
                        Return ModelType.Unkown
                End Select
            Else
                Return ModelType.Unkown
            End If
        End SyncLock
    End Function

    ''' <summary>
    ''' The ModelID of the last terminal record seen for Tid, or 0 when there is none.
    ''' </summary>
    Public Shared Function GetModelID(ByVal Tid As Integer) As Integer
        SyncLock TerCollection
            If TerCollection.ContainsKey(Tid) Then Return TerCollection(Tid).ModelID
            Return 0
        End SyncLock
    End Function

    ''' <summary>
    ''' These numbers are not ModelIDs. DortavoHelper converts them by value to
    ''' TaldaLia.Define.ModelType, so both enums must keep the same numbering.
    ''' </summary>
    Public Enum ModelType As Integer
        DORTAVO = 0
        '网络型
        WebPass = 1
        'BF630W人脸设备
        BF630W = 2
        'BF830W指静脉
        BF830W = 3
        'BfMini指静脉
        BFMini = 4
        'Biosense独立指纹验证设备
        Biosense = 5
        'BF670W
        BF670W = 6
        BF870W = 7
        TA = 8
        AC = 9
        '掌静脉
        FVein = 10
        ''' <summary>
        ''' Unkown is also passed to TaldaLia by value, so -1 must mean the same there.
        ''' </summary>
        Unkown = -1
    End Enum

End Class
