' A map monitor form shows a tree of saved maps beside a picture of the selected map, with a
' LightControl for each door placed on that map. The constructor reads doors, builds MapDoorTable,
' reads settings and calls LoadData; Load subscribes to the realtime, camera, door-status and
' disconnect events, and FormClosing unsubscribes them. Incoming door-log events are looked up by
' terminal and door in MapDoorTable, then blink lights, pop TipBoxes or play an alarm; camera
' snapshots fill a side column. Windows opened through the private constructor hide the tree, show
' one map and record its ID in the shared OpenedMapIDList.
Imports System.ComponentModel
Imports Pub
Imports sckClient
Imports System.IO

Public Class frm_Monitor_Map
    Implements IForm

    ''' <summary>
    ''' Shared by every instance; HandleInOutEvent reads it so the main window does not switch to a
    ''' map that already has its own window, since that window handles the event itself.
    ''' </summary>
    Private Shared OpenedMapIDList As New List(Of String)

    ''' <summary>
    ''' Every handler added in Load is removed here, so the event sources stop calling into a closed
    ''' form.
    ''' </summary>
    Private Sub frm_Monitor_Map_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveHandler frm_Monitor_Map_Add.OnRefreshEvent, AddressOf LoadData
        RemoveHandler LorrilorEventCenter.OnRealtimeTransaction, AddressOf HandleInOutEvent
        RemoveHandler LorrilorEventCenter.OnIPCameraCapturedInIPEG, AddressOf HandlerReceivedEntity
        RemoveHandler sckClient.Events.OnDoorStatusChanged, AddressOf Me.handleApplyDoorStatus
        RemoveHandler TipBox.OnClosedEvent, AddressOf Me.RemoveTip
        RemoveHandler sckClient.Events.OnServerDisconnected, AddressOf Me.OnServerDisconnected
        RemoveHandler sckClient.Events.OnTerminalDisconnected, AddressOf Me.OnTerminalDisconnected

        If SplitContainer1.Panel1Collapsed Then
            '表示是新窗体打开的
            CloseMap()
        End If
    End Sub
    ''' <summary>
    ''' Order matters: DoorTable must exist before LoadData joins map points to doors, and
    ''' ApplyConfig runs before LoadData so the icon size and event lists are set before any light
    ''' is made. If any step throws, the message is shown and the form is left partly loaded.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.Icon = Pub.PubDefine.ApplicationIcon
        Me.SplitContainer1.Dock = DockStyle.Fill
        Me.Tree_MapName.Dock = DockStyle.Fill
        Me.Pic_MainMap.Dock = DockStyle.Fill


        Globals.Formator.SetCommonBackColor(Me)
        Globals.Formator.SetCommonBackColor(Me.Tree_MapName)
        Globals.Formator.SetToolbar(Me.ToolStrip1)
        SetLang()
        Try
            ' DoorTable supplies Name, TerminalID and DoorIndex for each DoorID; LoadData and
            ' iniMap both search it by DoorID.
            DoorTable = DBStore.LoadDoor("")

            Dim ary() As String = New String() {"MapID", "TerminalID", "DoorIndex"}

            For Each Item As String In ary
                Dim Cl As New DataColumn
                Cl.ColumnName = Item
                MapDoorTable.Columns.Add(Cl)
            Next

            ' The key is TerminalID plus DoorIndex, so a door placed on two maps is kept in
            ' LoadData only for the first map read. The columns default to String, and Find
            ' converts the integer door number to match.
            MapDoorTable.PrimaryKey = New DataColumn() {MapDoorTable.Columns("TerminalID"), MapDoorTable.Columns("DoorIndex")}


            ApplyConfig()
            Me.LoadData()

        Catch ex As Exception
            MyBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Used by the New Window button. It runs the full default constructor, then hides the tree
    ''' panel; FormClosing and LoadData later use Panel1Collapsed to tell this kind of window apart.
    ''' </summary>
    Private Sub New(ByVal MapID As String)
        Me.New()
        Me.SplitContainer1.Panel1Collapsed = True
        Me.iniMap(MapID)

        ' Must follow iniMap, because OpenMap records CurrentMapID, which iniMap sets.
        OpenMap()
    End Sub
    ''' <summary>
    ''' Each handler is removed before it is added, so running Load again cannot leave a second copy
    ''' attached.
    ''' </summary>
    Private Sub frm_Monitor_Map_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        RemoveHandler frm_Monitor_Map_Add.OnRefreshEvent, AddressOf LoadData
        RemoveHandler LorrilorEventCenter.OnRealtimeTransaction, AddressOf HandleInOutEvent
        RemoveHandler LorrilorEventCenter.OnIPCameraCapturedInIPEG, AddressOf HandlerReceivedEntity
        RemoveHandler sckClient.Events.OnDoorStatusChanged, AddressOf Me.handleApplyDoorStatus
        RemoveHandler TipBox.OnClosedEvent, AddressOf Me.RemoveTip

        AddHandler frm_Monitor_Map_Add.OnRefreshEvent, AddressOf LoadData
        AddHandler LorrilorEventCenter.OnRealtimeTransaction, AddressOf HandleInOutEvent
        AddHandler LorrilorEventCenter.OnIPCameraCapturedInIPEG, AddressOf HandlerReceivedEntity
        AddHandler sckClient.Events.OnDoorStatusChanged, AddressOf Me.handleApplyDoorStatus
        AddHandler TipBox.OnClosedEvent, AddressOf Me.RemoveTip
        RemoveHandler sckClient.Events.OnServerDisconnected, AddressOf Me.OnServerDisconnected
        AddHandler sckClient.Events.OnServerDisconnected, AddressOf Me.OnServerDisconnected
        RemoveHandler sckClient.Events.OnTerminalDisconnected, AddressOf Me.OnTerminalDisconnected
        AddHandler sckClient.Events.OnTerminalDisconnected, AddressOf Me.OnTerminalDisconnected
    End Sub


    ''' <summary>
    ''' mapTable rows carry MapID, Name, Note and Photo; mapPointTable rows carry MapID, DoorID and
    ''' the X, Y of each door in image pixels.
    ''' </summary>
    Dim mapTable As DataTable
    Dim mapPointTable As DataTable
    ''' <summary>
    ''' Ratio of picture box size to image size. Example: a 1600-pixel-wide image in an
    ''' 800-pixel-wide box gives 0.5, so a point at X = 400 is drawn at 200.
    ''' </summary>
    Dim scaleWidth As Double = 1
    Dim scaleHeight As Double = 1

    ''' <summary>
    ''' Event code lists filled by ApplyConfig: only activated codes are handled at all, alarm codes
    ''' play a sound, captured codes select snapshots in IllegalEvent mode, and manual codes get
    ''' registered tips and may switch the shown map.
    ''' </summary>
    Private lstActivatedEvent As New List(Of Integer)
    Private lstAlarmEvent As New List(Of Integer)
    Private lstCapturedImageEvent As New List(Of Integer)
    Private lstManualInOutEvent As New List(Of Integer)
    Private DoorIconSize As Size
    Private intCapturedImageMode As ShowCapturedImageMode = ShowCapturedImageMode.None
    Private blnShowInOutDetail As Boolean = False
    Private MaxCapturedImageAmount As Integer = 0
    Private IsRemoteControl As Boolean = True
    Private CurrentMapID As String = String.Empty
    Private MapDoorTable As New DataTable '这个是当前显示的地图的图标配置表，主要是实时状态那边需要，里面的数据是当前显示地图上的图标的信息
    ''' <summary>
    ''' Tips registered per map ID. They survive map switches and are re-added by ApplyTipBox;
    ''' LoadData creates a list for each map.
    ''' </summary>
    Private MaxTipDictionary As New Dictionary(Of String, List(Of TipBox))

    ''' <summary>
    ''' With 20, registering a 21st tip on one map closes that map's oldest.
    ''' </summary>
    Private ReadOnly MaxTipCount As Integer = 20

    Private DoorTable As New DataTable
    ''' <summary>
    ''' These delegates let BeginInvoke queue work on the UI thread; the delegate type chosen
    ''' decides which Play overload is bound.
    ''' </summary>
    Delegate Sub PlayBlinkHandler(ByVal control As LightControl)
    Delegate Sub PlayAutoClosePopStringHandler(ByVal control As LightControl, ByVal Des As String)
    Delegate Sub PlayManualClosePopStringHandler(ByVal MapID As String, ByVal control As LightControl, ByVal Des As String)
    Delegate Sub AddCapturedImageHandler(ByVal ctr As RealtimeMapImageControl)

    Delegate Sub OpenTreenodeHandler(ByVal node As TreeNode, ByVal Ea As TaldaLia.Service.ExecuteArgz)

    Enum InvokeType
        Blink
        PopString

    End Enum

    ''' <summary>
    ''' Values match the index saved in the settings: "1" maps to IllegalEvent, "2" to All.
    ''' </summary>
    Public Enum ShowCapturedImageMode
        None = 0
        IllegalEvent = 1
        All = 2
    End Enum

    ''' <summary>
    ''' Rebuilds the tree from the map table and MapDoorTable from map points joined to DoorTable by
    ''' DoorID, then shows a map again. It is also subscribed to frm_Monitor_Map_Add.OnRefreshEvent.
    ''' </summary>
    Public Sub LoadData()

        Application.DoEvents()
        Me.Tree_MapName.Nodes.Clear()
        Me.Pic_MainMap.Image = Nothing
        Try
            Me.mapTable = DBStore.LoadMap("")
            Me.mapPointTable = DBStore.LoadMapPoint("")
            If Not IsNothing(Me.mapTable) Then
                For i As Integer = 0 To Me.mapTable.Rows.Count - 1
                    Dim da As DataRow = Me.mapTable.Rows(i)
                    ' The node key is the MapID; iniMap, HandleInOutEvent and the delete button
                    ' all read it back through Name.
                    Me.Tree_MapName.Nodes.Add(da("MapID"), da("Name"))
                    ' Nodes(i) matches row i because the tree was cleared and nodes are added in
                    ' row order.
                    Me.Tree_MapName.Nodes.Item(i).ToolTipText = da("Note")

                    ' Existing tip lists are kept, so a reload does not forget tips still open.
                    If Not MaxTipDictionary.ContainsKey(da("MapID")) Then
                        MaxTipDictionary.Add(da("MapID"), New List(Of TipBox))
                    End If
                Next i
            End If
            MapDoorTable.Rows.Clear()

            ' Every point is compared with every door; the Find check keeps only the first row for
            ' a given terminal and door.
            Using MapDoorExtTable As DataTable = DBStore.LoadMapPoint("")
                For Each Entity As DataRow In MapDoorExtTable.Rows
                    For Each Door As DataRow In DoorTable.Rows
                        If Entity("DoorID") = Door("DoorID") AndAlso IsNothing(MapDoorTable.Rows.Find(New Object() {Door("TerminalID"), Door("DoorIndex")})) Then
                            Dim NewRow As DataRow = MapDoorTable.NewRow
                            NewRow("MapID") = Entity("MapID")
                            NewRow("TerminalID") = Door("TerminalID")
                            NewRow("DoorIndex") = Door("DoorIndex")
                            MapDoorTable.Rows.Add(NewRow)
                        End If
                    Next
                Next
            End Using


        Catch ex As Exception
            ' On failure the tree may be partly filled and no node is selected.
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        Me.Tree_MapName.ExpandAll()
        ' A single-map window has no visible tree, so it redraws its own map instead of selecting
        ' a node; in the main window selecting node 0 raises AfterSelect, which draws that map.
        If Me.SplitContainer1.Panel1Collapsed Then
            Me.iniMap(CurrentMapID)
        ElseIf Me.Tree_MapName.Nodes.Count > 0 Then
            Me.Tree_MapName.SelectedNode = Me.Tree_MapName.Nodes(0)

        End If
    End Sub


    ''' <summary>
    ''' Raised on the event thread; after the filters it re-queues itself onto the UI thread and
    ''' returns. There, each entity with an activated code is found in MapDoorTable; if it belongs
    ''' to the shown map its light blinks and, when details are on, a tip pops up.
    ''' </summary>
    Private Sub HandleInOutEvent(ByVal Ea As TaldaLia.Service.ExecuteArgz)

        If Not Para.LogonUserContainTerminalID(Ea.TerminalID) Then Exit Sub

        If IsNothing(Ea.EntityList) Then Exit Sub

        ' BeginInvoke needs a window handle, so events arriving before the form is shown are
        ' dropped.
        If Not Me.IsHandleCreated Then Exit Sub

        Try
            If Me.InvokeRequired Then
                Me.BeginInvoke(New Action(Of TaldaLia.Service.ExecuteArgz)(AddressOf HandleInOutEvent), New Object() {Ea})
                Exit Sub
            End If
            For Each en As TaldaLia.Entity.DoorLogEntity In Ea.EntityList

                If Not lstActivatedEvent.Contains(en.EventAlarmCodeInt32) Then Continue For

                ' A door on no map leaves MapID empty, and the map check below then skips it
                ' whenever a map is shown.
                Dim da As DataRow = MapDoorTable.Rows.Find(New Object() {en.TerminalID, CInt(en.DoorNo)})

                Dim MapID As String = String.Empty

                If Not IsNothing(da) Then

                    MapID = da("MapID")
                    If Not Me.SplitContainer1.Panel1Collapsed Then
                        ' Only in the main window, with details on, for a manual code on a door of
                        ' another map. Example: map A shown, event on a door of map B, so node B
                        ' is selected, iniMap(B) runs, and the whole Ea is handled again with B
                        ' current.
                        If blnShowInOutDetail AndAlso lstManualInOutEvent.Contains(en.EventAlarmCodeInt32) AndAlso Not MapID = CurrentMapID Then


                            If Not OpenedMapIDList.Contains(MapID) Then
                                For Each Item As TreeNode In Me.Tree_MapName.Nodes
                                    If Item.Name = MapID Then
                                        Me.BeginInvoke(New OpenTreenodeHandler(AddressOf InvokeTreenode), New Object() {Item, Ea})
                                        ' Exit Sub drops the rest of this pass; the queued
                                        ' InvokeTreenode reprocesses every entity in Ea after the
                                        ' switch.
                                        Exit Sub
                                    End If
                                Next
                            End If
                        End If
                    End If
                End If

                If Not MapID = CurrentMapID Then Continue For   '判断监控到的事件是否当前页面显示的地图，如果不是就跳过

                ' Only the first light matching terminal and door is animated.
                For Each Item As Control In Me.Pic_MainMap.Controls
                    If Not TypeOf Item Is LightControl Then Continue For

                    Dim ctr As LightControl = Item
                    If ctr.TerminalID = en.TerminalID AndAlso ctr.DoorIndex = CInt(en.DoorNo) Then
                        ' Queued even on the UI thread, so the animation runs after this loop
                        ' finishes.
                        Me.BeginInvoke(New PlayBlinkHandler(AddressOf Play), New Object() {Item})
                        If blnShowInOutDetail Then
                            Dim s As New Text.StringBuilder

                            s.Append(Lang.GetString("DateTime_DateTime") & ":" & en.EntryDate.ToString)

                            s.Append(vbNewLine & Lang.GetString("Form_Person_EmployeeID") & ":")
                            s.Append(en.EmployeeID)
                            s.Append(vbNewLine & Lang.GetString("Form_Person_Name") & ":")
                            s.Append(en.UserName)
                            s.Append(vbNewLine & Lang.GetString("Form_Person_Department") & ":")
                            s.Append(en.Department)
                            ' A UserID of 0 is shown as blank.
                            s.Append(vbNewLine & Lang.GetString("Form_Person_UserID") & ":" & IIf(en.UserID = 0, String.Empty, en.UserID.ToString))

                            s.Append(vbNewLine & Lang.GetString("Form_Monitor_EventDescription") & ":" & en.EventAlarmCode)
                            ' Manual codes use the overload that registers the tip in
                            ' MaxTipDictionary; other codes use the one that does not register it.
                            If lstManualInOutEvent.Contains(en.EventAlarmCodeInt32) Then
                                Me.BeginInvoke(New PlayManualClosePopStringHandler(AddressOf Play), New Object() {MapID, Item, s.ToString})
                            Else
                                Me.BeginInvoke(New PlayAutoClosePopStringHandler(AddressOf Play), New Object() {Item, s.ToString})
                            End If
                        End If
                        Exit For
                    End If

                Next
                ' Reached only for activated events on the shown map, since the earlier Continue
                ' For skips it too; Background play returns at once.
                If lstAlarmEvent.Contains(en.EventAlarmCodeInt32) Then My.Computer.Audio.Play(Application.StartupPath & "\ResourceFile\alarm.wav", AudioPlayMode.Background)
            Next
        Catch ex As Exception
            MyFunc.WriteLog("MonitorMap.HandleInOutEvent", ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Only IPCameraCapturedinJPEG commands from permitted terminals are used. None ignores them
    ''' all, IllegalEvent keeps codes in lstCapturedImageEvent, and All keeps every snapshot. No map
    ''' check is made.
    ''' </summary>
    Public Sub HandlerReceivedEntity(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        Try
            If Not Para.LogonUserContainTerminalID(Ea.TerminalID) Then Exit Sub

            If Ea.CommandType <> TaldaLia.Define.CommandType.IPCameraCapturedinJPEG Then Exit Sub

            If Not Me.IsHandleCreated Then Exit Sub
            Select Case intCapturedImageMode
                Case ShowCapturedImageMode.None
                    Exit Sub
                Case ShowCapturedImageMode.IllegalEvent
                    Dim En As TaldaLia.Entity.IPCameraCapturedInJPEGEntity = Ea.CallbackEntity

                    If lstCapturedImageEvent.Contains(En.EventAlarmCodeInt32) Then
                        AddMapImageControl(En)
                    End If
                Case ShowCapturedImageMode.All
                    Dim En As TaldaLia.Entity.IPCameraCapturedInJPEGEntity = Ea.CallbackEntity
                    AddMapImageControl(En)
            End Select
        Catch ex As Exception
            MyFunc.WriteLog("MonitorMap.HandleReceivedEntity", ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' The control is built on the calling thread with its height set to the column width; it is
    ''' added to the panel on the UI thread.
    ''' </summary>
    Public Sub AddMapImageControl(ByVal En As TaldaLia.Entity.IPCameraCapturedInJPEGEntity)

        Dim ctr As New RealtimeMapImageControl
        ctr.Height = Me.pnl_CapturedImage.Width()
        ctr.SetValue(En)
        Me.BeginInvoke(New AddCapturedImageHandler(AddressOf AddCapturedImageControl), New Object() {ctr})
    End Sub
    ''' <summary>
    ''' The call was queued, and iniMap may have disposed the light in the meantime, hence the
    ''' IsDisposed check.
    ''' </summary>
    Public Sub Play(ByVal ctr As LightControl)
        If ctr.IsDisposed Then Exit Sub
        ctr.Blink()

    End Sub
    ''' <summary>
    ''' This tip is not registered, so the next iniMap clears it from the picture and it is not
    ''' restored.
    ''' </summary>
    Public Sub Play(ByVal ctr As LightControl, ByVal Des As String)
        If ctr.IsDisposed Then Exit Sub

        Dim box As New TipBox
        Me.Pic_MainMap.Controls.Add(box)

        box.BringToFront()

        box.Pop(Des, Me.Text, ctr)

    End Sub

    ''' <summary>
    ''' The tip is registered before Pop; registering may close that map's oldest tip once the cap
    ''' is passed.
    ''' </summary>
    Public Sub Play(ByVal MapID As String, ByVal ctr As LightControl, ByVal Des As String)
        If ctr.IsDisposed Then Exit Sub

        Dim box As New TipBox
        Me.Pic_MainMap.Controls.Add(box)

        box.BringToFront()

        OperateTipBox(MapID, box, TipAction.Add)

        box.Pop(Des, Me.Text, ctr, False)

    End Sub

    ''' <summary>
    ''' Setting SelectedNode raises AfterSelect, which runs iniMap at once, so the repeated
    ''' HandleInOutEvent finds the new map's lights.
    ''' </summary>
    Public Sub InvokeTreenode(ByVal node As TreeNode, ByVal Ea As TaldaLia.Service.ExecuteArgz)
        Me.Tree_MapName.SelectedNode = node
        Me.HandleInOutEvent(Ea)
    End Sub
    ''' <summary>
    ''' Controls(0) is the earliest snapshot added, so it is the one dropped. Example: with an
    ''' amount of 30, the 31st add removes the first; with 0, each new snapshot is removed right
    ''' away.
    ''' </summary>
    Public Sub AddCapturedImageControl(ByVal ctr As RealtimeMapImageControl)

        Me.pnl_CapturedImage.Controls.Add(ctr)
        ctr.Dock = DockStyle.Top

        If Me.pnl_CapturedImage.Controls.Count > Me.MaxCapturedImageAmount Then
            Dim oldImageControl As Control = Me.pnl_CapturedImage.Controls(0)
            Me.pnl_CapturedImage.Controls.RemoveAt(0)
            oldImageControl.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Runs for programmatic selections too, as in LoadData and InvokeTreenode.
    ''' </summary>
    Private Sub Tree_MapName_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles Tree_MapName.AfterSelect
        Dim t As TreeNode = Me.Tree_MapName.SelectedNode

        If t Is Nothing Then Exit Sub

        iniMap(t.Name)
    End Sub

    ''' <summary>
    ''' Sets CurrentMapID before the lookup, loads the map's Photo, computes the scale, creates a
    ''' light for each of the map's points with its door details, then applies known door states and
    ''' restores registered tips. If no row matches, the controls are cleared and the old image
    ''' stays.
    ''' </summary>
    Sub iniMap(ByVal MapID As String)
        CurrentMapID = MapID

        '先把pictureBox里面的连示灯清空
        Dim oldLights As New List(Of Control)
        For Each Item As Control In Me.Pic_MainMap.Controls
            If TypeOf Item Is LightControl Then oldLights.Add(Item)
        Next
        ' Clear also detaches TipBoxes, but only lights are disposed; registered tips are kept for
        ' ApplyTipBox.
        Me.Pic_MainMap.Controls.Clear()
        For Each Item As Control In oldLights
            Item.Dispose()
        Next
        Try

            For Each m As DataRow In Me.mapTable.Rows
                If m("MapID") = MapID Then
                    Dim oldImage As Image = Me.Pic_MainMap.Image
                    ' The MemoryStream is left open, as GDI+ needs the source stream for the whole
                    ' life of the image.
                    Me.Pic_MainMap.Image = Image.FromStream(New IO.MemoryStream(m("Photo"), False))
                    ' The old image is disposed only after the new one is in place.
                    If Not IsNothing(oldImage) Then oldImage.Dispose()
                    Application.DoEvents()
                    If Not IsNothing(Me.Pic_MainMap.Image) Then
                        scaleWidth = Me.Pic_MainMap.Width / Me.Pic_MainMap.Image.Width
                        scaleHeight = Me.Pic_MainMap.Height / Me.Pic_MainMap.Image.Height
                    Else
                        scaleWidth = 1
                        scaleHeight = 1
                    End If

                    '找到后就把图片贴上去，然后贴图上的指示灯
                    For Each point As DataRow In Me.mapPointTable.Rows
                        If point("MapID") = MapID Then
                            ' IsRemoteControl comes from SetRight, so rights changed later apply
                            ' only to lights created afterwards.
                            Dim Ctr As New LightControl(IIf(IsRemoteControl, LightControl.EditMode.RemoteControl, LightControl.EditMode.None), 0)
                            Ctr.DoorID = point("DoorID")
                            Ctr.OriginalX = point("X")
                            Ctr.OriginalY = point("Y")

                            ' Positions come from image pixels times the scale; OriginalX and
                            ' OriginalY keep the unscaled values for Resize and the edit dialog.
                            Ctr.X = Ctr.OriginalX * scaleWidth
                            Ctr.Y = Ctr.OriginalY * scaleHeight

                            Ctr.Location = New Point(Ctr.X, Ctr.Y)

                            Ctr.pic_Image.Size = Me.DoorIconSize

                            ' A point whose DoorID has no DoorTable row keeps the light's default
                            ' terminal and door index.
                            For Each DoorRow As DataRow In DoorTable.Rows
                                If DoorRow("DoorID") = Ctr.DoorID Then
                                    Ctr.DoorName = DoorRow("Name")
                                    Ctr.TerminalID = DoorRow("TerminalID")
                                    Ctr.DoorIndex = DoorRow("DoorIndex")
                                    Exit For
                                End If
                            Next

                            Me.Pic_MainMap.Controls.Add(Ctr)
                        End If
                    Next
                    ' Shows the last known state right away instead of waiting for the next status
                    ' change.
                    ApplyCurrentPageDoorStatus()
                    ApplyTipBox(MapID)
                    Exit Sub
                End If
            Next m
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try


    End Sub
    ''' <summary>
    ''' Holds Me and Doors.doorCollection while reading; for each light it takes the first status
    ''' with that light's terminal and door number, and lights whose terminal has no entry keep
    ''' their image.
    ''' </summary>
    Public Sub ApplyCurrentPageDoorStatus()
        SyncLock Me

            SyncLock Doors.doorCollection
                For Each Item As Control In Me.Pic_MainMap.Controls
                    If Not TypeOf Item Is LightControl Then Continue For
                    Dim ctr As LightControl = Item
                    If Doors.doorCollection.ContainsKey(ctr.TerminalID) Then
                        For Each s As Defpub.Entity.DoorStatus In Doors.doorCollection(ctr.TerminalID)
                            If s.DoorNo = ctr.DoorIndex Then
                                ctr.SetImage(s.BF50AliveStatus, s.Alive)
                                Exit For
                            End If
                        Next
                    End If
                Next
            End SyncLock
        End SyncLock
    End Sub
    ''' <summary>
    ''' Raised outside the UI thread; the update is sent on through BeginInvoke and dropped if the
    ''' form has no handle yet.
    ''' </summary>
    Public Sub handleApplyDoorStatus(ByVal Dic As Dictionary(Of Integer, System.Collections.Generic.List(Of Defpub.Entity.DoorStatus)))
        Try
            If Me.IsHandleCreated Then
                ' The dictionary reaches ApplyDoorStatus as sender. Both arguments are passed,
                ' since Mono invokes the EventHandler with exactly the arguments given.
                Me.BeginInvoke(New EventHandler(AddressOf ApplyDoorStatus), New Object() {Dic, EventArgs.Empty})
            End If
        Catch ex As Exception
            MyFunc.WriteLog("Monitor_Map.HandleApplyDoorStatus", ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Only terminals present in the update are touched; other lights keep their image.
    ''' </summary>
    Public Sub ApplyDoorStatus(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim Dic As Dictionary(Of Integer, System.Collections.Generic.List(Of Defpub.Entity.DoorStatus)) = sender
            For Each s As KeyValuePair(Of Integer, System.Collections.Generic.List(Of Defpub.Entity.DoorStatus)) In Dic
                For Each Item As Control In Me.Pic_MainMap.Controls

                    If Not TypeOf Item Is LightControl Then Continue For
                    Dim ctr As LightControl = Item
                    If ctr.TerminalID <> s.Key Then Continue For



                    For Each status As Defpub.Entity.DoorStatus In s.Value
                        If ctr.DoorIndex = status.DoorNo Then
                            ctr.SetImage(status.BF50AliveStatus, status.Alive)
                            Exit For
                        End If
                    Next

                Next
            Next
        Catch ex As Exception
            MyFunc.WriteLog("Monitor_Map.ApplyDoorStatus", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every light on the shown map is set to offline with the Normal BF50 state.
    ''' </summary>
    Public Sub OnServerDisconnected()
        Try
            For Each Item As Control In Me.Pic_MainMap.Controls
                If Not TypeOf Item Is LightControl Then Continue For

                Dim ctr As LightControl = Item
                ctr.SetImage(TaldaLia.Entity.DoorStatusEntity.BF50AliveType.Normal, TaldaLia.Entity.DoorStatusEntity.AliveStatus.OffLine)

            Next
        Catch ex As Exception
            MyFunc.WriteLog("Monitor_Map.ApplyDoorStatus", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only lights of the disconnected terminal go offline.
    ''' </summary>
    Public Sub OnTerminalDisconnected(ByVal En As Defpub.Entity.Terminal)
        Try
            For Each Item As Control In Me.Pic_MainMap.Controls
                If Not TypeOf Item Is LightControl Then Continue For

                Dim ctr As LightControl = Item
                If ctr.TerminalID = En.TerminalID Then
                    ctr.SetImage(TaldaLia.Entity.DoorStatusEntity.BF50AliveType.Normal, TaldaLia.Entity.DoorStatusEntity.AliveStatus.OffLine)
                End If
            Next
        Catch ex As Exception
            MyFunc.WriteLog("Monitor_Map.ApplyDoorStatus", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Positions are recomputed from the original image coordinates each time, so repeated resizes
    ''' never accumulate rounding.
    ''' </summary>
    Private Sub Pic_MainMap_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pic_MainMap.Resize
        If Not IsNothing(Me.Pic_MainMap.Image) Then
            scaleWidth = Me.Pic_MainMap.Width / Me.Pic_MainMap.Image.Width
            scaleHeight = Me.Pic_MainMap.Height / Me.Pic_MainMap.Image.Height
        Else
            scaleWidth = 1
            scaleHeight = 1
        End If
        For Each point As Control In Me.Pic_MainMap.Controls
            If Not TypeOf point Is LightControl Then Continue For
            Dim Ctr As LightControl = point
            Ctr.X = Ctr.OriginalX * scaleWidth
            Ctr.Y = Ctr.OriginalY * scaleHeight

            Ctr.Location = New Point(Ctr.X, Ctr.Y)
        Next

    End Sub

    Private Sub btn_Add_Tool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Add_Tool.Click, btn_Add.Click
        Dim maps As New frm_Monitor_Map_Add(Nothing)
        maps.ShowDialog()
    End Sub

    ''' <summary>
    ''' The edit dialog gets new Edit-mode lights placed at unscaled image coordinates and its own
    ''' clone of the picture, so the shown map is left untouched.
    ''' </summary>
    Private Sub btn_Modify_Tool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Modify_Tool.Click, btn_Modify.Click

        Dim Ni As TreeNode = Me.Tree_MapName.SelectedNode
        If Ni Is Nothing Then
            MyBox.Show(Lang.GetString("Message_NoRecordSelected"), Me.Text)
            Exit Sub
        End If

        Dim drr As New List(Of LightControl)
        For Each p As Control In Me.Pic_MainMap.Controls
            If Not TypeOf p Is LightControl Then Continue For
            Dim p1 As LightControl = p
            Dim light As New LightControl(LightControl.EditMode.Edit, 0)
            light.DoorID = p1.DoorID
            light.Cursor = Cursors.Default
            light.X = p1.OriginalX
            light.Y = p1.OriginalY
            light.Location = New Point(light.X, light.Y)

            light.DoorName = p1.DoorName
            light.pic_Image.Size = p1.pic_Image.Size
            drr.Add(light)
        Next

        Dim frm As New frm_Monitor_Map_Add(drr)
        frm.IsAdd = False
        frm.txt_Name.Text = Ni.Text
        frm.txt_Note.Text = Ni.ToolTipText
        frm.MapID = Ni.Name
        If Not IsNothing(Me.Pic_MainMap.Image) Then frm.pic_Image.Image = CType(Me.Pic_MainMap.Image.Clone, Image)
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' After deleting, LoadData reselects the first node, which redraws that map.
    ''' </summary>
    Private Sub btn_Delete_Tool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete_Tool.Click, btn_Delete.Click
        Dim smap As TreeNode = Me.Tree_MapName.SelectedNode
        If smap Is Nothing Then
            MyBox.Show(Lang.GetString("Message_NoRecordSelected"), Me.Text)
            Exit Sub
        End If
        If MyBox.Show(Lang.GetString("Message_DeleteMap_Confirm"), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Try
            DBStore.DeleteMap(smap.Name)
            LoadData()

        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub

    Private Sub btn_Refresh_Tool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Refresh_Tool.Click, btn_Refresh.Click
        LoadData()

    End Sub

    ''' <summary>
    ''' Settings are re-read only when the dialog returns OK.
    ''' </summary>
    Private Sub btn_Setting_Tool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Setting.Click, btn_Setting_Tool.Click
        Dim frm As New frm_Monitor_Map_Setting
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ApplyConfig()
        End If
    End Sub

    ''' <summary>
    ''' The private constructor already draws the map and records it in OpenedMapIDList.
    ''' </summary>
    Private Sub btn_NewWindow_Tool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_NewWindow.Click, btn_NewWindow_Tool.Click

        '打开新窗口
        If Tree_MapName.SelectedNode Is Nothing Then
            MyBox.Show(Lang.GetString("Message_NoRecordSelected"), Text)
            Exit Sub
        End If

        Dim maps As New frm_Monitor_Map(Me.Tree_MapName.SelectedNode.Name)
        maps.ShowIcon = True
        maps.ShowInTaskbar = True
        ' For non-administrators this form's rights are applied, then the map is redrawn so the
        ' lights pick up the new IsRemoteControl.
        If Para.LogonUser.UserType <> DBData.UserEntity.LogonUserType.Administrator Then
            maps.SetRight(Para.GetLorrilorAccession(Me.Tag.ToString))
            maps.iniMap(maps.CurrentMapID)
        End If
        maps.Show()

    End Sub

    ''' <summary>
    ''' The context menu copies the toolbar's enabled states, so restrictions set by SetRight apply
    ''' to it too.
    ''' </summary>
    Private Sub ContextMenuStrip_TreeMap_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip_TreeMap.Opening
        btn_Add.Enabled = btn_Add_Tool.Enabled

        btn_Modify.Enabled = btn_Modify_Tool.Enabled

        btn_Delete.Enabled = btn_Delete_Tool.Enabled

        btn_Setting.Enabled = btn_Setting_Tool.Enabled

        btn_Refresh.Enabled = btn_Refresh_Tool.Enabled

        btn_NewWindow.Enabled = btn_NewWindow_Tool.Enabled
    End Sub

    Private Sub CloseMap()
        ' A map ID is held once for each separate window showing it, and each close removes one.
        If OpenedMapIDList.Contains(CurrentMapID) Then OpenedMapIDList.Remove(CurrentMapID)
    End Sub
    ''' <summary>
    ''' Each call adds one entry, even if the map ID is already in the list.
    ''' </summary>
    Private Sub OpenMap()
        OpenedMapIDList.Add(CurrentMapID)
    End Sub
    Public Enum TipAction
        Add
        Delete
    End Enum

    ''' <summary>
    ''' Subscribed to TipBox.OnClosedEvent; it searches every map's list for the box, and a box on
    ''' no list is ignored.
    ''' </summary>
    Public Sub RemoveTip(ByVal ctr As TipBox)
        SyncLock MaxTipDictionary
            For Each pair As KeyValuePair(Of String, List(Of TipBox)) In MaxTipDictionary

                If pair.Value.Contains(ctr) Then
                    OperateTipBox(pair.Key, ctr, TipAction.Delete)
                    Exit For
                End If
            Next
        End SyncLock
    End Sub
    ''' <summary>
    ''' Add registers the box only if the map has a list. Once a list passes MaxTipCount, its oldest
    ''' tip is removed and then closed, so a RemoveTip triggered by that close finds nothing to
    ''' remove.
    ''' </summary>
    Public Sub OperateTipBox(ByVal MapID As String, ByVal ctr As TipBox, ByVal Action As TipAction)

        Try
            SyncLock MaxTipDictionary
                Select Case Action
                    Case TipAction.Add
                        If MaxTipDictionary.ContainsKey(MapID) Then
                            MaxTipDictionary(MapID).Add(ctr)
                            If MaxTipDictionary(MapID).Count > MaxTipCount Then
                                Dim t As TipBox = MaxTipDictionary(MapID).Item(0)
                                MaxTipDictionary(MapID).Remove(t)
                                t.Close()
                            End If
                        End If
                    Case TipAction.Delete
                        If MaxTipDictionary.ContainsKey(MapID) Then
                            MaxTipDictionary(MapID).Remove(ctr)
                        End If
                End Select
            End SyncLock

        Catch ex As Exception
            MyFunc.WriteLog("MonitorMap.OperateTipBox", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Restores a map's registered tips after iniMap cleared the picture; BringToFront keeps them
    ''' above the lights.
    ''' </summary>
    Public Sub ApplyTipBox(ByVal MapID As String)
        Try
            SyncLock MaxTipDictionary
                If MaxTipDictionary.ContainsKey(MapID) Then
                    For Each ctr As TipBox In MaxTipDictionary(MapID)
                        Me.Pic_MainMap.Controls.Add(ctr)
                        ctr.BringToFront()
                    Next
                End If
            End SyncLock

        Catch ex As Exception
            MyFunc.WriteLog("MonitorMap.ApplyTipBox", ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reads what frm_Monitor_Map_Setting saves under MonitorMap: the event code lists, the door
    ''' icon size and animation, the in-out detail tips and the captured-image column (mode, size
    ''' and amount). Combo settings are stored as indexes.
    ''' </summary>
    Public Sub ApplyConfig()
        ' CInt throws on any non-numeric stored code, which ends ApplyConfig at that point.
        Dim tmp As List(Of String)

        Me.lstActivatedEvent.Clear()
        tmp = Pub.Func.GetNodeChildrenValues("MonitorMap/ActivatedEvent")
        For i As Integer = 0 To tmp.Count - 1
            Me.lstActivatedEvent.Add(CInt(tmp(i)))
        Next

        Me.lstAlarmEvent.Clear()
        tmp = Pub.Func.GetNodeChildrenValues("MonitorMap/AlarmEvent")
        For i As Integer = 0 To tmp.Count - 1
            Me.lstAlarmEvent.Add(CInt(tmp(i)))
        Next

        Me.lstCapturedImageEvent.Clear()
        tmp = Pub.Func.GetNodeChildrenValues("MonitorMap/CapturedImageEvent")
        For i As Integer = 0 To tmp.Count - 1
            Me.lstCapturedImageEvent.Add(CInt(tmp(i)))
        Next

        Me.lstManualInOutEvent.Clear()
        tmp = Pub.Func.GetNodeChildrenValues("MonitorMap/ImportantInOutEvent")
        For i As Integer = 0 To tmp.Count - 1
            Me.lstManualInOutEvent.Add(CInt(tmp(i)))
        Next

        ' 16 x 16, 24 x 24, 36 x 36, 48 x 48; 24 when unset.
        Select Case Pub.Func.GetNodeValue("MonitorMap/DoorIconSizeMode")
            Case "0"
                Me.DoorIconSize = New Size(16, 16)
            Case "2"
                Me.DoorIconSize = New Size(36, 36)
            Case "3"
                Me.DoorIconSize = New Size(48, 48)
            Case Else
                Me.DoorIconSize = New Size(24, 24)
        End Select
        ' Existing lights are resized too, so a new icon size shows without redrawing the map.
        For Each Item As Control In Me.Pic_MainMap.Controls
            If TypeOf Item Is LightControl Then CType(Item, LightControl).pic_Image.Size = Me.DoorIconSize
        Next

        ' Blink, BigAndSmall, ChangeColor: the setting's index is the style's value.
        Select Case Pub.Func.GetNodeValue("MonitorMap/DoorIconAnimationType")
            Case "1"
                LightControl.AnimationType = LightControl.AnimationStyle.BigAndSmall
            Case "2"
                LightControl.AnimationType = LightControl.AnimationStyle.HighColor
            Case Else
                LightControl.AnimationType = LightControl.AnimationStyle.Blink
        End Select
        LightControl.SetLatchedTime()

        ' Only the exact value "1" turns details on.
        Me.blnShowInOutDetail = (Pub.Func.GetNodeValue("MonitorMap/ShowInOutDetail") = "1")

        Select Case Pub.Func.GetNodeValue("MonitorMap/ShowCapturedImageMode")
            Case "2"
                Me.intCapturedImageMode = ShowCapturedImageMode.All
            Case "1"
                Me.intCapturedImageMode = ShowCapturedImageMode.IllegalEvent
            Case Else
                Me.intCapturedImageMode = ShowCapturedImageMode.None
        End Select

        ' A missing or non-numeric amount falls back to 30.
        Dim strTemp As String = Pub.Func.GetNodeValue("MonitorMap/CapturedImageAmount")
        If IsNumeric(strTemp) Then
            Me.MaxCapturedImageAmount = CInt(strTemp)
        Else
            Me.MaxCapturedImageAmount = 30
        End If

        ' The column is as wide as a snapshot is tall: 240, 320, 480 or 640; 320 when unset.
        Select Case Pub.Func.GetNodeValue("MonitorMap/CapturedImageSize")
            Case "0"
                Me.pnl_CapturedImage.Width = 240
            Case "2"
                Me.pnl_CapturedImage.Width = 480
            Case "3"
                Me.pnl_CapturedImage.Width = 640
            Case Else
                Me.pnl_CapturedImage.Width = 320
        End Select
        Me.pnl_CapturedImage.Dock = DockStyle.Right
        ' With mode None the snapshot column is hidden.
        Me.pnl_CapturedImage.Visible = (Me.intCapturedImageMode <> ShowCapturedImageMode.None)
    End Sub

    ''' <summary>
    ''' Each toolbar button and its matching context-menu item get the same text.
    ''' </summary>
    Public Sub SetLang() Implements Pub.IForm.SetLang
        Me.Text = Lang.GetString("Form_MonitorMap_Title")

        Me.btn_Add_Tool.Text = Lang.GetString("Form_Button_Add")
        Me.btn_Modify_Tool.Text = Lang.GetString("Form_Button_Modify")
        Me.btn_Delete_Tool.Text = Lang.GetString("Form_Button_Delete")
        Me.btn_Refresh_Tool.Text = Lang.GetString("Form_Button_Refresh")

        Me.btn_Setting_Tool.Text = Lang.GetString("Form_Button_Configure")
        Me.btn_NewWindow_Tool.Text = Lang.GetString("Form_Button_NewWindow")


        Me.btn_Add.Text = Lang.GetString("Form_Button_Add")
        Me.btn_Modify.Text = Lang.GetString("Form_Button_Modify")
        Me.btn_Delete.Text = Lang.GetString("Form_Button_Delete")
        Me.btn_Refresh.Text = Lang.GetString("Form_Button_Refresh")

        Me.btn_Setting.Text = Lang.GetString("Form_Button_Configure")
        Me.btn_NewWindow.Text = Lang.GetString("Form_Button_NewWindow")
    End Sub

    ''' <summary>
    ''' Without Read the whole form is disabled. Without WriteDatabase the add, modify, delete and
    ''' setting buttons are disabled, while refresh and new window stay enabled. OperateTerminal
    ''' sets IsRemoteControl, which only affects lights created later.
    ''' </summary>
    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements IForm.SetRight
        If Not Smc.Read Then
            Me.Enabled = False
            Exit Sub
        End If
        If Not Smc.WriteDatabase Then

            Me.btn_Add_Tool.Enabled = False
            Me.btn_Modify_Tool.Enabled = False
            Me.btn_Delete_Tool.Enabled = False
            Me.btn_Setting_Tool.Enabled = False
        End If

        If Not Smc.OperateTerminal Then
            Me.IsRemoteControl = False
        Else
            Me.IsRemoteControl = True

        End If
    End Sub
End Class
