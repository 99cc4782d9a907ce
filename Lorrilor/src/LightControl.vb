' Shows a door on a monitor map as a light image picked from the door's alive status and alarm
' type, animates it on request, and offers edit or remote-control menu actions. Blink starts a
' thread-pool timer that ticks every 500 ms; each tick is marshalled to the UI thread through
' BeginInvoke into Blink(sender, e). That handler counts ticks, resizes the image for BigAndSmall,
' and after _LatchedTime ticks stops the timer, restores the size and redraws the status light
' through SetImage. Edit actions raise the shared OnActionEvent; remote actions send commands for
' this one TerminalID and DoorIndex pair. Left-button dragging moves the control.
Imports TaldaLia.Request
Imports TaldaLia.Entity
Imports Pub
Public Class LightControl
    Public Enum ActionType
        Modify
        Delete
    End Enum
    Public Enum AnimationStyle
        Blink
        BigAndSmall
        HighColor
    End Enum
    Public Enum EditMode
        RemoteControl
        Edit
        None
    End Enum
    ''' <summary>
    ''' Shared, so one style applies to every marker; Blink reads it both when starting and on each
    ''' tick.
    ''' </summary>
    Public Shared AnimationType As AnimationStyle = AnimationStyle.Blink
    Public Delegate Sub OnActionEventEventHandler(ByVal control As LightControl, ByVal Action As ActionType)
    ''' <summary>
    ''' Shared event, so one subscription receives actions from every marker, with the sending
    ''' marker passed as the first argument.
    ''' </summary>
    Public Shared Event OnActionEvent As OnActionEventEventHandler
    Public DoorID As Integer = 0
    Public DoorName As String = String.Empty

    ''' <summary>
    ''' 坐标，相对坐标，实际坐标需要转换
    ''' </summary>
    Public X As Integer = 0
    Public Y As Integer = 0

    ''' <summary>
    ''' 只数据库中的坐标
    ''' </summary>
    Public OriginalX As Integer = 0
    Public OriginalY As Integer = 0
    ''' <summary>
    '''  在 DoorMonitorStatus.Status中的按钮序号
    ''' </summary>
    Public TerminalID As Integer = 0
    Public DoorIndex As Integer = 0

    ''' <summary>
    ''' Captured only when no animation is running, so calling Blink again mid-animation does not
    ''' record the enlarged 64x64 size as the original.
    ''' </summary>
    Private OriginalSize As Size
    Private Blinking As Boolean = False
    ''' <summary>
    ''' Due time and period of -1 keep the timer idle until Blink calls Change; its callback runs on
    ''' a thread-pool thread.
    ''' </summary>
    Private BlinkTimer As New System.Threading.Timer(AddressOf BeginBlink, Nothing, -1, -1)

    Private BlinkCount As Integer = 0
    Private _LightType As DoorStatusEntity.BF50AliveType
    Private _AliveType As DoorStatusEntity.AliveStatus = DoorStatusEntity.AliveStatus.Offline

    ''' <summary>
    ''' Number of 500 ms ticks before the animation stops: the default 6 is about 3 seconds.
    ''' SetLatchedTime replaces it for all instances.
    ''' </summary>
    Private Shared _LatchedTime As Integer = 6
    Private _startPoint As Point = Point.Empty
    Public Sub New(ByVal Editable As EditMode, Optional ByVal Types As DoorStatusEntity.BF50AliveType = DoorStatusEntity.BF50AliveType.NotFound)
        MyBase.New()

        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' Edit mode gets the modify/delete menu; RemoteControl and None both use the remote menu,
        ' but None disables it.
        Select Case Editable
            Case EditMode.Edit
                Me.ContextMenuStrip = ContextMenuStrip_Edit
            Case EditMode.RemoteControl 'Monitor Map
                Me.ContextMenuStrip = ContextMenuStrip_RemoteControl
            Case EditMode.None
                ContextMenuStrip_RemoteControl.Enabled = False
                Me.ContextMenuStrip = ContextMenuStrip_RemoteControl
        End Select
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        SetLang()
        Me.AutoSize = True
        _LightType = Types
        ' _AliveType starts as Offline, so the first image is always the offline light until
        ' SetImage is called with a status.
        Call SetImage()
        AddHandler pic_Image.MouseDown, AddressOf pic_Image_MouseDown
    End Sub

    Private Sub SetImage()
        ' Alive and Exception both show green or red by light type, with unknown types falling
        ' back to green; every other status shows the offline light whatever the type.
        Select Case _AliveType
            Case DoorStatusEntity.AliveStatus.Alive, DoorStatusEntity.AliveStatus.Exception '绿灯和黄灯
                Select Case _LightType
                    Case DoorStatusEntity.BF50AliveType.Normal
                        Me.pic_Image.Image = My.Resources.lightgreen
                    Case DoorStatusEntity.BF50AliveType.Alert
                        Me.pic_Image.Image = My.Resources.lightred
                    Case Else
                        Me.pic_Image.Image = My.Resources.lightgreen
                End Select
            Case Else
                Me.pic_Image.Image = My.Resources.lightOffline
        End Select
    End Sub
    Public Sub SetImage(ByVal LightTypes As DoorStatusEntity.BF50AliveType, ByVal AliveType As DoorStatusEntity.AliveStatus)
        _LightType = LightTypes
        _AliveType = AliveType
        Call SetImage()
    End Sub
    Private Sub btn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click
        RaiseEvent OnActionEvent(Me, ActionType.Delete)
    End Sub

    Private Sub btn_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Modify.Click
        RaiseEvent OnActionEvent(Me, ActionType.Modify)
    End Sub
    Public Sub Blink()
        If Not Blinking Then
            OriginalSize = Me.pic_Image.Size
        End If
        Blinking = True
        ' Fires at once and then every 500 ms; resetting BlinkCount gives a repeated call the full
        ' animation length again.
        BlinkTimer.Change(0, 500)
        BlinkCount = 0

        ' Blink and HighColor swap the image once here; BigAndSmall keeps the current image and
        ' relies on the tick handler to resize it.
        Select Case AnimationType
            Case AnimationStyle.Blink
                Select Case Me._LightType
                    Case DoorStatusEntity.BF50AliveType.Normal
                        Me.pic_Image.Image = My.Resources.lightGreenBlink
                    Case DoorStatusEntity.BF50AliveType.Alert
                        Me.pic_Image.Image = My.Resources.lightRedBlink
                    Case DoorStatusEntity.BF50AliveType.NotFound
                        Me.pic_Image.Image = My.Resources.lightRedBlink
                End Select
            Case AnimationStyle.HighColor
                pic_Image.Image = My.Resources.lightyellow
            Case AnimationStyle.BigAndSmall

        End Select
    End Sub
    ''' <summary>
    ''' Runs on a pool thread, so the UI work is queued to the control's thread; any failure, for
    ''' example once the control's handle is gone, is ignored.
    ''' </summary>
    Public Sub BeginBlink(ByVal obj As Object)
        Try
            Me.BeginInvoke(New EventHandler(AddressOf Blink), Nothing, EventArgs.Empty)
        Catch ex As Exception

        End Try

    End Sub
    Public Sub Blink(ByVal sender As Object, ByVal e As System.EventArgs)
        BlinkCount += 1
        Select Case AnimationType
            Case AnimationStyle.Blink
            Case AnimationStyle.HighColor
            Case AnimationStyle.BigAndSmall
                ' Alternates between the original size and 64x64 on each tick: with 6 ticks the
                ' image goes big, original, big, original, big, original.
                If Me.pic_Image.Size <> OriginalSize Then
                    Me.pic_Image.Size = OriginalSize
                Else
                    Me.pic_Image.Size = New Size(64, 64)
                End If
        End Select


        ' Stopping restores the saved size and calls SetImage, which replaces the animation image
        ' with the light for the current status.
        If BlinkCount >= _LatchedTime Then
            BlinkTimer.Change(-1, -1)
            Blinking = False
            Me.pic_Image.Size = OriginalSize
            Call SetImage()
        End If
    End Sub

    ''' <summary>
    ''' The timer belongs to this control and is stopped with it, so no further ticks reach a
    ''' disposed control.
    ''' </summary>
    Private Sub LightControl_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        BlinkTimer.Dispose()
    End Sub

    ''' <summary>
    ''' The configured value is in seconds and is doubled because there are two 500 ms ticks per
    ''' second: "5" gives 10 ticks. A non-numeric value falls back to 3, which gives 6 ticks.
    ''' </summary>
    Public Shared Sub SetLatchedTime()
        Dim value As String = Func.GetNodeValue("MonitorMap/DoorIconAnimationTime")
        If IsNumeric(value) Then
            _LatchedTime = CInt(value)
        Else
            _LatchedTime = 3
        End If
        _LatchedTime = _LatchedTime * 2
    End Sub
    ''' <summary>
    ''' Sends single-element lists that pair this door's TerminalID with its DoorIndex; failures are
    ''' shown as an error box.
    ''' </summary>
    Private Sub btn_NormalOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_NormalOpen.Click
        Dim lstTerminalID As New List(Of Integer)
        Dim lstTerminalIndex As New List(Of Integer)
        lstTerminalID.Add(TerminalID)
        lstTerminalIndex.Add(Me.DoorIndex)
        Try
            RemoteControlClass.NormalOpenDoor(lstTerminalID, lstTerminalIndex, Nothing, Nothing)
        Catch ex As Exception
            MyBox.Show(ex.Message, Lang.GetString("Form_MonitorMap_Title"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub btn_ForceOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ForceOpen.Click
        RemoteControl(TaldaLia.Request.RelayRemoteControlForDoorLockRequest.LockState.ForceOpen)
    End Sub
    Private Sub btn_ForceClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ForceClose.Click
        RemoteControl(TaldaLia.Request.RelayRemoteControlForDoorLockRequest.LockState.ForceClose)
    End Sub
    Private Sub btn_BackToNormalStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_BackToNormalStatus.Click
        RemoteControl(TaldaLia.Request.RelayRemoteControlForDoorLockRequest.LockState.Normal)
    End Sub

    ''' <summary>
    ''' Wraps this one door into the list-based relay call as SingleDoor; failures are shown with an
    ''' information icon rather than an error icon.
    ''' </summary>
    Public Sub RemoteControl(ByVal ActionType As TaldaLia.Request.RelayRemoteControlForDoorLockRequest.LockState)
        Try
            Dim lstTerminalID As New List(Of Integer)
            Dim lstTerminalIndex As New List(Of Integer)
            lstTerminalID.Add(TerminalID)
            lstTerminalIndex.Add(Me.DoorIndex)
            RemoteControlClass.RelayControlDoor(lstTerminalID, ActionType, RemoteControlClass.RelayControlDoorType.SingleDoor, lstTerminalIndex, Nothing, Nothing)
        Catch ex As Exception
            MyBox.Show(ex.Message, Lang.GetString("Form_MonitorMap_Title"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Public Sub SetLang()
        btn_Delete.Text = Lang.GetString("Form_Button_Delete")
        btn_Modify.Text = Lang.GetString("Form_Button_Modify")
        btn_NormalOpen.Text = Lang.GetString("Form_Door_OpenDoor_Normal")
        btn_ForceOpen.Text = Lang.GetString("Form_Door_OpenDoor_Force")
        btn_ForceClose.Text = Lang.GetString("Form_Door_CloseDoor_Force")
        btn_BackToNormalStatus.Text = Lang.GetString("Form_Door_ToNormalState")
    End Sub

    Private Sub pic_Image_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_Image.MouseEnter
        ' Shows "[id]:name" beside the image for 2 seconds.
        ToolTip1.Show("[" & CStr(DoorID) & "]:" & DoorName, pic_Image, 2000)
    End Sub

    Private Sub pic_Image_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The grab point that pic_Image_MouseMove keeps under the cursor while the marker is dragged.
        If e.Button = Windows.Forms.MouseButtons.Left Then _startPoint = e.Location
    End Sub

    ''' <summary>
    ''' e.Location is relative to pic_Image, so the distance from the grab point is added to the
    ''' control's location: a grab at (10,10) with the mouse now at (15,12) moves the control by
    ''' (5,2).
    ''' </summary>
    Private Sub pic_Image_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pic_Image.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Location = e.Location + Me.Location - _startPoint
        End If
    End Sub

End Class
