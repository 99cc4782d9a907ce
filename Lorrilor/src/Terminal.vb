' Keeps one shared, lazily built DataTable of terminals, one row per TerminalID, that merges
' stored terminal records with live connection state. The table is first filled from the database
' with every terminal offline, and Hanvon devices are also registered with ThirdCenter. BindEvent
' wires Add and SetOffLine to the connect and disconnect events of ServiceModel and ThirdCenter,
' and wires HandleTerminalList and HandleOnServerDisconnected to the socket client's list and
' server-loss events. A terminal counts as online while its row holds a non-empty ChannelID, and
' the lookup methods rely on this to translate between terminal IDs, channels, names, models and
' addresses. Row changes and lookups run while holding a lock on the table, and callers read
' snapshots through TerminalTable or Copy.
Imports System.Text
Imports TaldaLia
Imports TaldaLia.Service
Imports Defpub
Imports TaldaLia.Entity
Imports sckClient

Imports System.Data.SqlClient

Public Class Terminal

#Region "Define var"
    ''' <summary>
    ''' Shared cache of every known terminal. It stays Nothing until IniTerminalTable runs and is
    ''' also the object locked around row access.
    ''' </summary>
    Private Shared _TerminalTable As DataTable
    ''' <summary>
    ''' Localized status texts written into the Status column. They are loaded once, when the table
    ''' is first created.
    ''' </summary>
    Private Shared strOffLine As String = String.Empty
    Private Shared strOnLine As String = String.Empty
#End Region

#Region "Define Event"
    ''' <summary>
    ''' Raised after the whole table has been re-synchronized from a terminal list or after a server
    ''' loss, not once per terminal.
    ''' </summary>
    Public Shared Event OnRefreshEvent()
    ''' <summary>
    ''' New fires when a connecting terminal had no row. Old fires when an existing row was updated,
    ''' and its entity then carries the stored name.
    ''' </summary>
    Public Shared Event OnNewTerminalConnected(ByVal En As TerminalEntity)
    Public Shared Event OnOldTerminalConnected(ByVal En As TerminalEntity)
    Public Shared Event OnDisconnected(ByVal ChannelID As String)
#End Region

#Region "BindEvent"
    ''' <summary>
    ''' Each handler is removed before it is added, so calling this more than once still leaves a
    ''' single subscription. Connections from ServiceModel and from ThirdCenter go to the same Add
    ''' and SetOffLine handlers.
    ''' </summary>
    Public Shared Sub BindEvent()
        RemoveHandler ServiceModel.OnConnectedEvent, AddressOf Add

        RemoveHandler ServiceModel.OnDisconnectedEvent, AddressOf SetOffLine

        RemoveHandler sckClient.Events.OnTerminalListArrival, AddressOf HandleTerminalList

        RemoveHandler sckClient.Events.OnServerDisconnected, AddressOf HandleOnServerDisconnected

        RemoveHandler ThirdCenter.OnTerminalConnected, AddressOf Add
        RemoveHandler ThirdCenter.OnTerminalDisconnected, AddressOf SetOffLine

        AddHandler ServiceModel.OnConnectedEvent, AddressOf Add
        AddHandler ServiceModel.OnDisconnectedEvent, AddressOf SetOffLine

        AddHandler sckClient.Events.OnTerminalListArrival, AddressOf HandleTerminalList

        AddHandler sckClient.Events.OnServerDisconnected, AddressOf HandleOnServerDisconnected

        AddHandler ThirdCenter.OnTerminalConnected, AddressOf Add
        AddHandler ThirdCenter.OnTerminalDisconnected, AddressOf SetOffLine
    End Sub
#End Region

#Region "Initial Table"
    Private Shared Sub IniTerminalTable()
        ' Later calls return here once the table exists.
        If (Not _TerminalTable Is Nothing) Then
            Exit Sub
        End If

        strOffLine = Pub.Lang.GetString("Form_Terminal_Status_OffLine")
        strOnLine = Pub.Lang.GetString("Form_Terminal_Status_OnLine")

        SyncLock GetType(Terminal)
            ' The field is assigned before LoadTerminalFromDB is called. That method then finds a
            ' table and loads rows instead of calling back into this method.
            _TerminalTable = New DataTable()
            Try
                With _TerminalTable
                    .Columns.Add(New DataColumn("ChannelID", GetType(System.String)))
                    .Columns.Add(New DataColumn("Status", GetType(System.String)))
                    .Columns.Add(New DataColumn("TerminalID", GetType(System.String)))
                    .Columns.Add(New DataColumn("Name", GetType(System.String)))
                    .Columns.Add(New DataColumn("Protocol", GetType(System.String)))
                    .Columns.Add(New DataColumn("IPAddress", GetType(System.String)))
                    .Columns.Add(New DataColumn("MacAddress", GetType(System.String)))
                    .Columns.Add(New DataColumn("SerialNo", GetType(System.String)))
                    .Columns.Add(New DataColumn("ModelName", GetType(System.String)))
                    .Columns.Add(New DataColumn("ModelID", GetType(System.Int32)))
                    .Columns.Add(New DataColumn("FirmwareVersion", GetType(System.String)))
                    .Columns.Add(New DataColumn("Note", GetType(System.String)))
                    .Columns.Add(New DataColumn("IsTA", GetType(System.Boolean)))
                    .Columns.Add(New DataColumn("FPSize", GetType(System.Int32)))

                    .Columns.Add(New DataColumn("TerminalType", GetType(System.Int32)))
                    .Columns.Add(New DataColumn("Port", GetType(System.Int32)))
                    .Columns.Add(New DataColumn("Department", GetType(System.String)))

                End With
                LoadTerminalFromDB()
            Catch ex As Exception
                ' On failure the table stays assigned with whatever columns and rows were added so
                ' far, and the error is only logged.
                MyFunc.WriteLog("Terminal.IniTerminalTable", ex.Message)
            End Try
        End SyncLock
    End Sub
#End Region

#Region "Pub Frunction"
    ''' <summary>
    ''' Returns a snapshot copied under the lock, so callers can read or change it without affecting
    ''' the shared table. Edits to the copy are never written back.
    ''' </summary>
    Public Shared ReadOnly Property TerminalTable() As DataTable
        Get
            If (_TerminalTable Is Nothing) Then
                IniTerminalTable()
            End If
            SyncLock _TerminalTable
                Return _TerminalTable.Copy
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Gives the same snapshot as TerminalTable, under another name.
    ''' </summary>
    Public Shared ReadOnly Property Copy() As DataTable
        Get
            If (_TerminalTable Is Nothing) Then
                IniTerminalTable()
            End If
            SyncLock _TerminalTable
                Return _TerminalTable.Copy
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' When no table exists yet, this only triggers IniTerminalTable, which creates the table and
    ''' calls back in here to load the rows. A Nothing result from DBStore leaves the table
    ''' unchanged.
    ''' </summary>
    Public Shared Sub LoadTerminalFromDB()
        If (_TerminalTable Is Nothing) Then
            IniTerminalTable()
            Exit Sub
        End If

        Dim dt As DataTable = DBStore.LoadTerminal("")
        If (dt Is Nothing) Then
            Exit Sub
        End If

        ' One entity is reused for every database row. Only the fields set below change on each
        ' pass, and AddFromDB writes them into a new or existing row before the next pass
        ' overwrites them.
        Dim Ter As New TerminalEntity
        SyncLock _TerminalTable
            For Each dr As DataRow In dt.Rows
                Ter.TerminalID = CType(dr("TerminalID"), System.Int32)
                Ter.Name = CType(dr("Name"), String)
                Ter.Note = CType(dr("Note"), String)
                Ter.IsTA = CType(dr("IsTA"), Boolean)
                ' Stored terminals start offline. Only connection events or a terminal list set
                ' them online.
                Ter.Status = strOffLine
                Ter.Port = CType(dr("Port"), String)
                Ter.DeviceType = CType(dr("TerminalType"), Integer)
                Ter.IPAddress = dr("IP")
                Ter.SerialNo = dr("SerialNo")
                'department
                If dr("Department") IsNot DBNull.Value Then
                    Ter.Department = dr("Department")
                Else
                    Ter.Department = String.Empty
                End If
                AddFromDB(Ter)
            Next

            ' Second pass: each Hanvon terminal is also registered with ThirdCenter, which then
            ' reports its connections to Add and SetOffLine. Other device types are skipped.
            For Each dr As DataRow In dt.Rows
                Dim DeviceType As TaldaLia.Define.TypeOfDevice = CType(dr("TerminalType"), TaldaLia.Define.TypeOfDevice)
                Select Case DeviceType
                    Case TaldaLia.Define.TypeOfDevice.Hanvon
                        Dim HanvonTerminal As New TerminalEntity
                        With HanvonTerminal
                            .DeviceType = TaldaLia.Define.TypeOfDevice.Hanvon
                            .IPAddress = dr("IP")
                            .SerialNo = dr("SerialNo")
                            .TerminalID = dr("TerminalID")
                            Dim p As Integer = dr("Port")
                            ' A stored port of zero or less leaves the entity's default port in
                            ' place.
                            If p > 0 Then
                                .Port = p
                            End If
                        End With
                        ThirdCenter.AddTerminal(HanvonTerminal)
                    Case Else
                End Select
            Next
        End SyncLock

    End Sub
    ''' <summary>
    ''' Inserts a row for an unknown TerminalID. For a known one it defers to UpdateFromDB, which
    ''' leaves ChannelID and Status alone, so a reload does not mark connected terminals offline.
    ''' The caller is expected to hold the table lock.
    ''' </summary>
    Private Shared Function AddFromDB(ByVal Ter As TerminalEntity) As Boolean
        If (Ter Is Nothing) Then
            Return False
        End If
        If (Not IsExistInTerminalTable(Ter)) Then
            Try
                Dim dr As DataRow = _TerminalTable.NewRow
                dr("ChannelID") = Ter.ChannelID
                dr("Status") = Ter.Status
                dr("TerminalID") = Ter.TerminalID
                dr("Protocol") = Ter.ProtocolType.ToString()
                dr("Name") = Ter.Name
                dr("IPAddress") = Ter.IPAddress
                dr("MacAddress") = Ter.MacAddress
                dr("SerialNo") = Ter.SerialNo
                dr("ModelName") = Ter.ModelName
                dr("FirmwareVersion") = Ter.FirmwareVersion
                dr("Note") = Ter.Note
                dr("ModelID") = Ter.ModelID
                dr("IsTA") = Ter.IsTA
                dr("FPSize") = Ter.FPSize

                dr("TerminalType") = Ter.DeviceType
                dr("Port") = Ter.Port
                dr("Department") = Ter.Department

                _TerminalTable.Rows.Add(dr)
            Catch ex As Exception
                MyFunc.WriteLog("Terminal.AddFromDB", ex.Message)
                Return False
            End Try
        Else
            Return UpdateFromDB(Ter)
        End If

        Return True
    End Function
    ''' <summary>
    ''' Updates the first row whose TerminalID text matches. Only the name, note, TA flag and
    ''' department change, plus the network fields for Hanvon devices. Returns False when no row
    ''' matches, because the function then ends without a Return.
    ''' </summary>
    Private Shared Function UpdateFromDB(ByVal Ter As TerminalEntity) As Boolean
        Try
            For Each dr As DataRow In _TerminalTable.Rows
                If dr("TerminalID").ToString() = Ter.TerminalID.ToString() Then
                    dr("Name") = Ter.Name
                    dr("Note") = Ter.Note
                    dr("IsTA") = Ter.IsTA
                    dr("Department") = Ter.Department

                    If Ter.DeviceType = TaldaLia.Define.TypeOfDevice.Hanvon Then
                        dr("IPAddress") = Ter.IPAddress
                        dr("TerminalType") = Ter.DeviceType
                        dr("SerialNo") = Ter.SerialNo
                        dr("Port") = Ter.Port
                    Else

                    End If

                    Return True
                End If
            Next
        Catch ex As Exception
            MyFunc.WriteLog("Terminal.UpdateFromDB", ex.Message)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' For each ID, rows are scanned from the end so that RemoveAt does not shift rows not yet
    ''' visited. The terminal's channel is shut down before its row goes. Unknown IDs are ignored,
    ''' so for IDs {3, 7} where only 3 exists, that row is removed and True is returned.
    ''' </summary>
    Public Shared Function RemoveFromDB(ByVal TerminalIDList As List(Of Integer)) As Boolean
        If (_TerminalTable Is Nothing) Then
            Return False
        End If

        SyncLock _TerminalTable
            Try
                Dim Tid As Integer

                For Each Tid In TerminalIDList
                    For i As Integer = _TerminalTable.Rows.Count - 1 To 0 Step -1
                        If (_TerminalTable.Rows(i)("TerminalID").ToString() = Tid.ToString()) Then
                            ServiceModel.ShutDown(_TerminalTable.Rows(i)("ChannelID").ToString())
                            _TerminalTable.Rows.RemoveAt(i)
                        End If
                    Next
                Next
            Catch ex As Exception
                MyFunc.WriteLog("Terminal.RemoveFromDB", ex.Message)
                Return False
            End Try

        End SyncLock

        Return True
    End Function
#End Region

#Region "Terminal Connect"
    'On Terminal Connected
    Private Shared Sub Add(ByVal Ter As TerminalEntity)
        If (Ter Is Nothing) Then
            Exit Sub
        End If
        If (_TerminalTable Is Nothing) Then
            IniTerminalTable()
        End If
        ' When the user is limited to a terminal list, a connection from any other terminal is
        ' dropped with no row and no event. With no logged-on user, every terminal is accepted.
        If Para.LogonUser IsNot Nothing AndAlso Para.LogonUser.IsTerminalEnabled Then
            If Not Para.LogonUser.TerminalList.Contains(Ter.TerminalID) Then
                Exit Sub
            End If
        End If
        ' Status is set on the entity before the lookup, so both the new-row path and the update
        ' path store the online text.
        Ter.Status = strOnLine
        SyncLock _TerminalTable
            ' IsExistInTerminalTable locks the same object again. SyncLock is re-entrant on the
            ' same thread, so this nesting does not block.
            If (Not IsExistInTerminalTable(Ter)) Then
                Dim dr As DataRow = _TerminalTable.NewRow
                dr("ChannelID") = Ter.ChannelID
                dr("Status") = Ter.Status
                dr("TerminalID") = Ter.TerminalID
                dr("Name") = Ter.Name
                dr("Protocol") = Ter.ProtocolType.ToString()
                dr("IPAddress") = Ter.IPAddress
                dr("MacAddress") = Ter.MacAddress
                dr("SerialNo") = Ter.SerialNo
                dr("ModelName") = Ter.ModelName
                dr("FirmwareVersion") = Ter.FirmwareVersion
                dr("Note") = Ter.Note
                dr("ModelID") = Ter.ModelID
                dr("IsTA") = Ter.IsTA
                dr("FPSize") = Ter.FPSize

                dr("TerminalType") = Ter.DeviceType
                dr("Department") = Ter.Department
                If Ter.DeviceType = TaldaLia.Define.TypeOfDevice.Undefined Then
                    dr("IPAddress") = Ter.IPAddress
                    dr("SerialNo") = Ter.SerialNo
                Else

                End If
                ' If the row cannot be added, the error is logged and no event is raised.
                Try
                    _TerminalTable.Rows.Add(dr)
                Catch ex As Exception
                    MyFunc.WriteLog("Terminal.Add", ex.Message)
                    Exit Sub
                End Try
                ' Both events are raised while the table lock is held, so their handlers run under
                ' it.
                RaiseEvent OnNewTerminalConnected(Ter)
            Else

                ' For a known terminal, the stored name, note, TA flag and department are kept and
                ' only the connection details are refreshed.
                UpdateTerminalTable(Ter)

                RaiseEvent OnOldTerminalConnected(Ter)
            End If
        End SyncLock
    End Sub
    ''' <summary>
    ''' Writes the live connection details into the row with the same TerminalID. It is called from
    ''' Add under the lock. Returns True on a match, and False when nothing matches (implicitly) or
    ''' on an exception.
    ''' </summary>
    Private Shared Function UpdateTerminalTable(ByVal Ter As TerminalEntity) As Boolean
        If (_TerminalTable Is Nothing) Then
            Return False
        End If
        If (Ter Is Nothing) Then
            Return False
        End If
        Try
            Dim i As Integer
            Dim r As DataRow
            For i = 0 To _TerminalTable.Rows.Count - 1
                r = _TerminalTable.Rows(i)
                If (r("TerminalID").ToString() = Ter.TerminalID.ToString()) Then
                    r("ChannelID") = Ter.ChannelID.ToString()
                    r("Status") = Ter.Status
                    r("Protocol") = Ter.ProtocolType.ToString()
                    r("MacAddress") = Ter.MacAddress
                    r("IPAddress") = Ter.IPAddress
                    r("SerialNo") = Ter.SerialNo
                    r("ModelName") = Ter.ModelName
                    r("FirmwareVersion") = Ter.FirmwareVersion
                    r("ModelID") = Ter.ModelID
                    r("FPSize") = Ter.FPSize

                    If Ter.DeviceType = TaldaLia.Define.TypeOfDevice.Undefined Then
                        r("IPAddress") = Ter.IPAddress
                        r("SerialNo") = Ter.SerialNo
                    Else

                    End If
                    ' Handlers of OnOldTerminalConnected receive the name stored in the table
                    ' rather than the one the device reported.
                    Ter.Name = CType(r("Name"), String)
                    Return True
                End If
            Next
        Catch ex As Exception
            MyFunc.WriteLog("Terminal.UpdateTerminalTable", ex.ToString)
            Return False
        End Try

    End Function
    'On Terminal DisConnected
    Private Shared Sub SetOffLine(ByVal Ter As TerminalEntity)
        ' The row is found by ChannelID rather than TerminalID, because a disconnect is identified
        ' by its channel. Clearing ChannelID is what makes IsAlive and GetChannelID report the
        ' terminal as offline.
        If (_TerminalTable Is Nothing) Then
            Exit Sub
        End If
        If (Ter Is Nothing) Then
            Exit Sub
        End If
        Ter.Status = strOffLine
        SyncLock _TerminalTable
            Try
                Dim i As Integer
                Dim r As DataRow
                For i = 0 To _TerminalTable.Rows.Count - 1
                    r = _TerminalTable.Rows(i)
                    If (r("ChannelID").ToString() = Ter.ChannelID.ToString()) Then
                        r("Status") = Ter.Status
                        r("ChannelID") = String.Empty
                        ' The stored name is copied back so disconnect handlers see it.
                        Ter.Name = CType(r("Name"), String)
                        Exit For
                    End If
                Next
            Catch ex As Exception
                MyFunc.WriteLog("Terminal.UpDateStatusOffLine(TerminalEntity)", ex.Message)
            End Try
        End SyncLock
        ' Raised outside the lock, and also when no row matched, with the channel ID the entity
        ' carried.
        RaiseEvent OnDisconnected(Ter.ChannelID)
    End Sub
#End Region

#Region "OnRefresh Event"
    Private Shared Sub HandleTerminalList(ByVal lst As List(Of Defpub.Entity.Terminal))
        Pub.DortavoDefine.SetCurrentCulture()

        If _TerminalTable Is Nothing Then
            IniTerminalTable()
        End If
        ' Every row is reset to offline first. A terminal missing from the list, or filtered out
        ' for the logged-on user, therefore ends up offline while its row is kept.
        SyncLock _TerminalTable
            For Each r As DataRow In _TerminalTable.Rows
                r("ChannelID") = String.Empty
                r("Status") = strOffLine
            Next

            For Each t As Defpub.Entity.Terminal In lst
                ' Same rule as in Add: a user limited to a terminal list only gets those terminals
                ' merged.
                If Not IsNothing(Para.LogonUser) Then
                    If Para.LogonUser.IsTerminalEnabled Then
                        If Not Para.LogonUser.TerminalList.Contains(t.TerminalID) Then
                            Continue For
                        End If
                    End If
                End If
                ' The list's IsOnline flag picks the status text, while ChannelID is copied from
                ' the list as it is.
                If t.IsOnline Then
                    t.Status = strOnLine
                Else
                    t.Status = strOffLine
                End If
                Dim _Find As Boolean = False
                Dim dr As DataRow
                ' A matching row gets its connection fields overwritten. Name, Note, IsTA,
                ' Department and TerminalType keep their stored values.
                For Each dr In _TerminalTable.Rows
                    If dr("TerminalID").ToString() = t.TerminalID.ToString() Then
                        _Find = True
                        dr("ChannelID") = t.ChannelID
                        dr("Status") = t.Status
                        ' Terminals that arrive through this list always show a fixed protocol
                        ' text.
                        dr("Protocol") = "TCP/IP"
                        dr("MacAddress") = t.MacAddress
                        dr("IPAddress") = t.IPAddress
                        dr("SerialNo") = t.SerialNo
                        dr("ModelName") = t.ModelName
                        dr("FirmwareVersion") = t.FirmwareVersion
                        dr("ModelID") = t.ModelID

                        Exit For
                    End If
                Next
                ' An unknown terminal gets a new row typed Undefined, so GetDeviceTypeByTerminalID
                ' reports Undefined for it.
                If Not _Find Then

                    Dim dr1 As DataRow = _TerminalTable.NewRow
                    dr1("ChannelID") = t.ChannelID
                    dr1("Status") = t.Status
                    dr1("TerminalID") = t.TerminalID
                    dr1("Name") = t.Name
                    dr1("Protocol") = "TCP/IP"
                    dr1("IPAddress") = t.IPAddress
                    dr1("MacAddress") = t.MacAddress
                    dr1("SerialNo") = t.SerialNo
                    dr1("ModelName") = t.ModelName
                    dr1("FirmwareVersion") = t.FirmwareVersion
                    dr1("Note") = t.Note
                    dr1("ModelID") = t.ModelID
                    dr1("TerminalType") = TaldaLia.Define.TypeOfDevice.Undefined

                    ' Rows added here leave Port, IsTA, FPSize and Department as DBNull, unlike
                    ' rows loaded from the database.
                    _TerminalTable.Rows.Add(dr1)
                End If
            Next

            ' Raised once, under the lock, after the whole list has been merged.
            RaiseEvent OnRefreshEvent()
        End SyncLock
    End Sub

    ''' <summary>
    ''' On loss of the server, every row goes offline with its channel cleared. Nothing happens if
    ''' the table was never built.
    ''' </summary>
    Private Shared Sub HandleOnServerDisconnected()

        If _TerminalTable Is Nothing Then
            Exit Sub
        End If
        SyncLock _TerminalTable
            For Each row As DataRow In _TerminalTable.Rows
                row("ChannelID") = String.Empty
                row("Status") = strOffLine
            Next

        End SyncLock


        RaiseEvent OnRefreshEvent()
    End Sub
#End Region

#Region "Check Terminal exist in datatable"
    ''' <summary>
    ''' Matches on the TerminalID text and the first match wins. When no table exists, it is built
    ''' and False is returned without searching.
    ''' </summary>
    Private Shared Function IsExistInTerminalTable(ByVal Ter As TerminalEntity) As Boolean
        If (_TerminalTable Is Nothing) Then
            IniTerminalTable()
            Return False
        End If
        SyncLock _TerminalTable
            For i As Integer = 0 To _TerminalTable.Rows.Count - 1
                Dim row As DataRow = _TerminalTable.Rows(i)
                If (row("TerminalID").ToString() = Ter.TerminalID.ToString()) Then
                    Return True
                End If
            Next
        End SyncLock

        Return False
    End Function
#End Region

#Region "Cast ID <==> Channelid or TerminalName"
    ''' <summary>
    ''' This and the lookups below lock the table without creating it, so the table must already
    ''' exist. Rows are scanned from the last one, and the first matching TerminalID decides: True
    ''' with its channel when connected, otherwise False with an empty string. For example, an
    ''' offline TID 5 gives False and an empty ChannelIDString.
    ''' </summary>
    Public Shared Function GetChannelID(ByRef ChannelIDString As String, ByVal TID As Int32) As Boolean
        SyncLock _TerminalTable
            For i As Integer = _TerminalTable.Rows.Count - 1 To 0 Step -1
                Dim row As DataRow = _TerminalTable.Rows(i)
                If row("TerminalID") = TID Then
                    If Not String.IsNullOrEmpty(CType(row("ChannelID"), String)) Then
                        ChannelIDString = CType(row("ChannelID"), String)
                        Return True
                    Else
                        ChannelIDString = String.Empty
                        Return False
                    End If
                End If
            Next
        End SyncLock

        ChannelIDString = String.Empty
        Return False
    End Function
    ''' <summary>
    ''' Gives an empty string for both offline and unknown terminals.
    ''' </summary>
    Public Shared Function GetChannelID(ByVal TID As Integer) As String
        SyncLock _TerminalTable
            For i As Integer = _TerminalTable.Rows.Count - 1 To 0 Step -1
                Dim row As DataRow = _TerminalTable.Rows(i)
                If row("TerminalID") = TID Then
                    If Not String.IsNullOrEmpty(CType(row("ChannelID"), String)) Then
                        Return row("ChannelID").ToString()
                    Else
                        Return String.Empty
                    End If
                End If
            Next
        End SyncLock

        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns -1 when no row has this channel. An empty ChannelID can match an offline row,
    ''' because SetOffLine and the refresh handlers clear the channel to an empty string.
    ''' </summary>
    Public Shared Function GetTerminalID(ByVal ChannelID As String) As Integer
        SyncLock _TerminalTable
            For i As Integer = _TerminalTable.Rows.Count - 1 To 0 Step -1
                Dim row As DataRow = _TerminalTable.Rows(i)
                If row("ChannelID") = ChannelID Then
                    Return CType(row("TerminalID"), Integer)
                End If
            Next
        End SyncLock

        Return -1
    End Function

    ''' <summary>
    ''' Gives an empty string for an unknown terminal.
    ''' </summary>
    Public Shared Function GetTerminalName(ByVal TID As Integer) As String
        SyncLock _TerminalTable
            For i As Integer = _TerminalTable.Rows.Count - 1 To 0 Step -1
                Dim row As DataRow = _TerminalTable.Rows(i)
                If row("TerminalID") = TID Then
                    Return CType(row("Name"), String)
                End If
            Next
        End SyncLock

        Return String.Empty
    End Function


#End Region

#Region "TerminalTable's Terminal"
    ''' <summary>
    ''' IDs come back in reverse row order.
    ''' </summary>
    Public Shared Function GetTerminalIDList() As List(Of Integer)
        Dim lst As New List(Of Integer)
        SyncLock _TerminalTable
            For i As Integer = _TerminalTable.Rows.Count - 1 To 0 Step -1
                lst.Add(CInt(_TerminalTable.Rows(i)("TerminalID")))
            Next
        End SyncLock

        Return lst
    End Function
#End Region

#Region "Get Terminal ModelType,ModelID,IP,Port"
    ''' <summary>
    ''' Maps the stored ModelID to a model family. An unknown terminal or an unmapped ID falls
    ''' through to DORTAVO, the default used below.
    ''' </summary>
    Public Shared Function GetModelType(ByVal TID As Int32) As LorrilorDefine.ModelType
        SyncLock _TerminalTable
            For Each row As DataRow In _TerminalTable.Rows
                If row("TerminalID") = TID Then
                    ' Example: ModelID 51 gives BF870W. ModelID 13 is not mapped, so the search
                    ' goes on and, with no other row for this ID, ends at the default below.
                    Dim _modelId = row("ModelID")

                    If _modelId = 0 OrElse _modelId = 1 OrElse _modelId = 10 OrElse _modelId = 11 Then
                        Return LorrilorDefine.ModelType.DORTAVO
                    ElseIf _modelId = 2 OrElse _modelId = 12 Then
                        Return LorrilorDefine.ModelType.DortavoS3
                    ElseIf _modelId = 20 OrElse _modelId = 21 OrElse _modelId = 53 Then
                        Return LorrilorDefine.ModelType.Webpass
                    ElseIf _modelId = 30 Then
                        Return LorrilorDefine.ModelType.BF830W
                    ElseIf _modelId = 31 Then
                        Return LorrilorDefine.ModelType.BF630W
                    ElseIf _modelId = 32 Then
                        Return LorrilorDefine.ModelType.BFMiniW
                    ElseIf _modelId = 33 Then
                        Return LorrilorDefine.ModelType.BioSense
                    ElseIf _modelId = 34 OrElse _modelId = 50 Then
                        Return LorrilorDefine.ModelType.BF670W
                    ElseIf _modelId = 35 OrElse _modelId = 51 Then
                        Return LorrilorDefine.ModelType.BF870W
                    ElseIf _modelId = 36 OrElse _modelId = 38 OrElse _modelId = 42 Then
                        Return LorrilorDefine.ModelType.BiosenseTA
                    ElseIf _modelId = 37 OrElse _modelId = 39 OrElse _modelId = 43 Then
                        Return LorrilorDefine.ModelType.BiosenseAC
                    ElseIf _modelId = 40 OrElse _modelId = 41 Then
                        Return LorrilorDefine.ModelType.BiosenseCOMBO
                    ElseIf _modelId = 44 OrElse _modelId = 47 OrElse _modelId = 48 Then
                        Return LorrilorDefine.ModelType.BiosenseT
                    ElseIf _modelId = 14 OrElse _modelId = 15 OrElse _modelId = 16 Then
                        Return LorrilorDefine.ModelType.DortavoD
                    End If

                End If
            Next
        End SyncLock
        '上面实在不能判断，就给默认值
        Return LorrilorDefine.ModelType.DORTAVO

    End Function

    Public Shared Function GetModelID(ByVal TID As Int32) As Integer
        SyncLock _TerminalTable
            For Each row As DataRow In _TerminalTable.Rows
                If row("TerminalID") = TID Then
                    Return CType(row("ModelID"), Integer)
                End If
            Next
        End SyncLock

        ' 0 for an unknown terminal, which GetModelType would also map to DORTAVO.
        Return 0
    End Function

    ''' <summary>
    ''' An empty channel is rejected first, because offline rows hold an empty ChannelID and would
    ''' otherwise match.
    ''' </summary>
    Public Shared Function IsOnline(ByVal ChannelID As String) As Boolean
        If String.IsNullOrEmpty(ChannelID) Then
            Return False
        End If

        SyncLock _TerminalTable
            For Each row As DataRow In _TerminalTable.Rows
                If row("ChannelID") = ChannelID Then
                    Return True
                End If
            Next
        End SyncLock

        Return False
    End Function

    ''' <summary>
    ''' A terminal is alive only while its row holds a non-empty ChannelID. Unknown and offline
    ''' terminals both give False.
    ''' </summary>
    Public Shared Function IsAlive(ByVal Tid As Integer) As Boolean
        SyncLock _TerminalTable
            For i As Integer = _TerminalTable.Rows.Count - 1 To 0 Step -1
                Dim row As DataRow = _TerminalTable.Rows(i)
                If row("TerminalID") = Tid Then
                    If Not String.IsNullOrEmpty(CType(row("ChannelID"), String)) Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            Next
        End SyncLock
        Return False

    End Function

    ''' <summary>
    ''' Gives an empty string for an unknown terminal.
    ''' </summary>
    Public Shared Function GetIPByTerminalID(ByVal Tid As Integer) As String
        SyncLock _TerminalTable
            For i As Integer = _TerminalTable.Rows.Count - 1 To 0 Step -1
                Dim row As DataRow = _TerminalTable.Rows(i)
                If row("TerminalID") = Tid Then
                    Return CType(row("IPAddress"), String)
                End If
            Next
        End SyncLock
        Return String.Empty
    End Function

    ''' <summary>
    ''' Copies the IP address and port of the matching terminal into Ea. For an unknown ID, Ea is
    ''' left unchanged.
    ''' </summary>
    Public Shared Sub SetExecutePara(ByRef Ea As ThirdAPI.Entity.ExecutePara, ByVal Tid As Integer)
        SyncLock _TerminalTable
            For i As Integer = _TerminalTable.Rows.Count - 1 To 0 Step -1
                Dim row As DataRow = _TerminalTable.Rows(i)
                If row("TerminalID") = Tid Then
                    Ea.IPaddress = CType(row("IPAddress"), String)
                    Ea.Port = CType(row("Port"), Int32)
                    Exit Sub
                End If
            Next
        End SyncLock

        Exit Sub
    End Sub
    Public Shared Function GetDeviceTypeByTerminalID(ByVal Tid As Integer) As TaldaLia.Define.TypeOfDevice
        SyncLock _TerminalTable
            For i As Integer = _TerminalTable.Rows.Count - 1 To 0 Step -1
                Dim row As DataRow = _TerminalTable.Rows(i)
                If row("TerminalID") = Tid Then
                    Return CType(row("TerminalType"), TaldaLia.Define.TypeOfDevice)
                End If
            Next
        End SyncLock
        ' Undefined is the result for an unknown TerminalID.
        Return TaldaLia.Define.TypeOfDevice.Undefined
    End Function
#End Region

#Region "ReCount"
    Public Shared Event OnReCountEvent()
#End Region

End Class
