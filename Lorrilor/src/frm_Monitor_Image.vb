' Shows a rolling list of recent access events, one RealtimeMonitorControl slot per event, each
' holding a captured image beside a stored photo. Para.GetCapturedImageMonitorType decides the
' source: IP camera capture events go through Add, and realtime transaction events go through
' AddRealtime. Both queue work onto the UI thread with BeginInvoke, and it lands in
' AddIPCameraCapturedInJPEG, which writes into the next slot of a circular buffer. Values read
' from the MonitorImage configuration nodes set the slot count, image size, picture modes, and
' which event codes are shown or sound an alarm. The constructor must size Ctr before Load runs
' Ini, which fills it, and then SetImageSize, which indexes it.
Imports Pub
Imports System.Threading
Imports TaldaLia

Public Class frm_Monitor_Image
    Implements Pub.IForm

    Sub New()
        InitializeComponent()
        Me.Icon = PubDefine.ApplicationIcon
        ' The array is sized here rather than in Load because Ini, SetImageSize and the settings
        ' handler all index Ctr using CtrAmount as the bound.
        CtrAmount = Me.GetMaxControlAmount()
        ReDim Ctr(0 To CtrAmount - 1)
        Formator.SetCommonBackImage(Me)
        Call Me.SetLang()
    End Sub

    Private Sub frm_System_Monitor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The event center keeps these subscriptions until they are removed, so they are dropped
        ' when the form closes. DisposePopTimer then unhooks its own handler and stops the tooltip
        ' timer.
        RemoveHandler LorrilorEventCenter.OnIPCameraCapturedInIPEG, AddressOf Me.Add
        RemoveHandler LorrilorEventCenter.OnRealtimeTransaction, AddressOf Me.AddRealtime

        Me.DisposePopTimer(Nothing)
    End Sub

    Private Sub frm_System_Monitor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.chk_ShowAtTop.Checked = IsShowAtTop
        Me.Ini()
        Me.SetImageSize()
        Me.ActiveControl = Me.ToolStrip1
        Me.ToolTip1.ToolTipTitle = Me.Text
        ' In capture-image mode the tip timer first fires after 1000 ms and then every 20000 ms.
        ' The DisposePopTimer subscription stops it as soon as any capture event arrives. Ini has
        ' already run DoBind, but PopTimer was still Nothing then, so DoBind did not add this
        ' handler and it is not added twice.
        If Para.GetCapturedImageMonitorType = Para.CapturedImageMonitorType.CapturedImage Then
            AddHandler LorrilorEventCenter.OnIPCameraCapturedInIPEG, New LorrilorEventCenter.OnIPCameraCapturedInIPEGEventHandler(AddressOf DisposePopTimer)
            PopTimer = New Timer(AddressOf PopTipCamera, Nothing, 1000, 20000)
        End If
    End Sub
#Region "Var"
    Private CtrAmount As Integer
    Private Ctr() As RealtimeMonitorControl
    ''' <summary>
    ''' Starting at -1 makes the first accepted event advance the index to slot 0.
    ''' </summary>
    Private AddIndex As Integer = -1
    Private ImageWidth As Integer = 0
    Private ImageHeight As Integer = 0
    ''' <summary>
    ''' Shared, so the Always-show-at-top choice is common to every open monitor window, and each
    ''' new window's checkbox starts from it in Load.
    ''' </summary>
    Private Shared IsShowAtTop As Boolean = True
    Private lstActivatedEvent As New List(Of Integer)
    Private lstAlarmEvent As New List(Of Integer)
    Private UserImageCollection As New Dictionary(Of Integer, Image)
    Private PopTimer As Timer
    Private TipCameraString As String = Lang.GetString("Form_MonitorImage_Tip_NoCamera_NoImage")

    ''' <summary>
    ''' Runs on a thread-pool thread as the Timer callback. Before the window handle exists,
    ''' BeginInvoke cannot be used, so the tick is skipped. Otherwise the EventHandler overload is
    ''' queued to run on the UI thread.
    ''' </summary>
    Public Sub PopTipCamera(ByVal obj As Object)
        If Me.IsHandleCreated = False Then
            Exit Sub
        End If
        Me.BeginInvoke(New EventHandler(AddressOf PopTipCamera))
    End Sub

    Public Sub PopTipCamera(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Shows the tip at offset (120, 10) from the form's corner for 5000 ms.
            Me.ToolTip1.Show(TipCameraString, Me, 120, 10, 5000)
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Takes ExecuteArgz so it matches the capture event signature, and FormClosing calls it with
    ''' Nothing. Changing the timer to Infinite before Dispose stops further ticks, and clearing
    ''' PopTimer tells DoBind not to re-subscribe this handler.
    ''' </summary>
    Public Sub DisposePopTimer(ByVal Exe As TaldaLia.Service.ExecuteArgz)
        Try
            RemoveHandler LorrilorEventCenter.OnIPCameraCapturedInIPEG, AddressOf Me.DisposePopTimer
            If IsNothing(PopTimer) = False Then
                PopTimer.Change(Timeout.Infinite, Timeout.Infinite)
                PopTimer.Dispose()
                PopTimer = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Every handler is removed before any is added, so repeated calls from ApplyConfig do not
    ''' stack duplicate subscriptions. Only one of the two event sources stays bound at a time.
    ''' </summary>
    Private Sub DoBind()
        RemoveHandler LorrilorEventCenter.OnIPCameraCapturedInIPEG, AddressOf Me.Add
        RemoveHandler LorrilorEventCenter.OnIPCameraCapturedInIPEG, AddressOf Me.DisposePopTimer
        RemoveHandler LorrilorEventCenter.OnRealtimeTransaction, AddressOf AddRealtime
        If Para.GetCapturedImageMonitorType = Para.CapturedImageMonitorType.CapturedImage Then
            AddHandler LorrilorEventCenter.OnIPCameraCapturedInIPEG, AddressOf Me.Add
            If IsNothing(PopTimer) = False Then
                AddHandler LorrilorEventCenter.OnIPCameraCapturedInIPEG, AddressOf Me.DisposePopTimer
            End If
        Else
            AddHandler LorrilorEventCenter.OnRealtimeTransaction, AddressOf AddRealtime
        End If
    End Sub
#End Region

#Region "Realtime Image Ini"
    Private Sub Ini()
        Try
            Dim PicMode_RealTime As Integer = Me.GetInstancePicMode()
            Dim PicMode_FromFile As Integer = Me.GetFromFilePicMode()
            ' Only slot 0 starts visible. The other slots stay hidden until
            ' AddIPCameraCapturedInJPEG first fills them.
            For i As Integer = 0 To Me.CtrAmount - 1
                Me.Ctr(i) = New RealtimeMonitorControl()
                Me.Ctr(i).Name = i
                If i = 0 Then
                Else
                    Me.Ctr(i).Visible = False
                End If
                Me.Ctr(i).pic_Realtime.SizeMode = PicMode_RealTime
                Me.Ctr(i).pic_FromFile.SizeMode = PicMode_FromFile
                Me.Ctr(i).Dock = DockStyle.Top
                Me.pnl_Main.Controls.Add(Me.Ctr(i))
            Next
            Dim lbl = New Label
            lbl.Height = 1
            lbl.Width = 985
            Me.pnl_Main.Controls.Add(lbl)
            ' Runs last because it binds the event handlers, and events must not arrive before
            ' every slot exists.
            Me.ApplyConfig()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Worked example with the defaults 340 x 260: pic_FromFile starts 350 px right of
    ''' pic_Realtime's left edge and is also 340 wide. pnl_Big ends 10 px past it. Each slot becomes
    ''' 274 high and pnl_Big 270.
    ''' </summary>
    Public Sub SetImageSize()
        Me.GetImageSize()
        For i As Integer = 0 To Me.CtrAmount - 1
            Me.Ctr(i).pic_Realtime.Width = Me.ImageWidth
            Me.Ctr(i).pic_FromFile.Left = Ctr(i).pic_Realtime.Left + Me.Ctr(i).pic_Realtime.Width + 10
            Me.Ctr(i).pic_FromFile.Width = Me.Ctr(i).pic_Realtime.Width
            Me.Ctr(i).pnl_Big.Width = Me.Ctr(i).pic_FromFile.Left + Me.Ctr(i).pic_FromFile.Width + 10

            Me.Ctr(i).pic_Realtime.Height = Me.ImageHeight
            ' The 260 terms cancel, so the slot height is ImageHeight + 14.
            Me.Ctr(i).Height = 260 + 14 + Me.ImageHeight - 260
            Me.Ctr(i).pic_FromFile.Height = Me.Ctr(i).pic_Realtime.Height
            Me.Ctr(i).pnl_Big.Height = Me.Ctr(i).pic_Realtime.Height + 10
            Me.Ctr(i).RealtimeMonitorControl_Resize(Nothing, Nothing)
        Next
        ' Aligns the column header labels over slot 0. With a width of 340, each image label sits
        ' 140 px (340 / 2 - 30) right of its picture box's left edge, offset by pnl_Big.Left.
        Me.lbl_Detail.Left = Me.Ctr(0).txt_DateTime.Left + Me.Ctr(0).pnl_Big.Left
        Me.lbl_RealtimeImage.Left = Me.Ctr(0).pic_Realtime.Left + Me.Ctr(0).pnl_Big.Left + (Me.Ctr(0).pic_Realtime.Width / 2 - 30)
        Me.lbl_FileImage.Left = Me.Ctr(0).pic_FromFile.Left + Me.Ctr(0).pnl_Big.Left + (Me.Ctr(0).pic_Realtime.Width / 2 - 30)
    End Sub

    ''' <summary>
    ''' A missing, empty or non-numeric value, or any exception, yields 10. A numeric string such as
    ''' "12.6" is converted by CInt to 13.
    ''' </summary>
    Private Function GetMaxControlAmount() As Integer
        Try
            Dim MaxControlAmount As String = Pub.Func.GetNodeValue("MonitorImage/MaxRecord")
            If String.IsNullOrEmpty(MaxControlAmount) Then
                Return 10
            End If
            If IsNumeric(MaxControlAmount) Then
                Return CInt(MaxControlAmount)
            End If
            Return 10
        Catch ex As Exception
            MyFunc.WriteLog("MonitorImage.GetMaxControlAmount", ex.Message)
            Return 10
        End Try
    End Function

    'Return Integer PictureMode
    Private Function GetInstancePicMode() As Integer
        ' Setting "0" maps to Stretch, "1" to Zoom and "2" to Center. Any other value, including a
        ' missing one, falls back to Stretch.
        Dim CapturedImageDisplayMode As String = Pub.Func.GetNodeValue("MonitorImage/CapturedImageDisplayMode")
        If CapturedImageDisplayMode = "0" Then
            Return PictureBoxSizeMode.StretchImage '1
        ElseIf CapturedImageDisplayMode = "1" Then
            Return PictureBoxSizeMode.Zoom '4
        ElseIf CapturedImageDisplayMode = "2" Then
            Return PictureBoxSizeMode.CenterImage '3
        Else
            Return PictureBoxSizeMode.StretchImage '1
        End If
    End Function
    'Return Integer PictureMode
    Private Function GetFromFilePicMode() As Integer
        ' Uses the same 0/1/2 mapping as GetInstancePicMode, applied to the stored-photo box.
        Dim FromFileImageDisplayMode As String = Pub.Func.GetNodeValue("MonitorImage/FromFileImageDisplayMode")
        If FromFileImageDisplayMode = "0" Then
            Return PictureBoxSizeMode.StretchImage '1
        ElseIf FromFileImageDisplayMode = "1" Then
            Return PictureBoxSizeMode.Zoom '4
        ElseIf FromFileImageDisplayMode = "2" Then
            Return PictureBoxSizeMode.CenterImage '3
        Else
            Return PictureBoxSizeMode.StretchImage '1
        End If
    End Function

    ''' <summary>
    ''' Each dimension falls back on its own, width to 340 and height to 260, when its node is empty
    ''' or not numeric.
    ''' </summary>
    Private Sub GetImageSize()
        Dim tmp As String = Pub.Func.GetNodeValue("MonitorImage/ImageDisplayWidth")
        If String.IsNullOrEmpty(tmp) OrElse IsNumeric(tmp) = False Then
            Me.ImageWidth = 340
        Else
            Me.ImageWidth = CInt(tmp)
        End If
        tmp = Pub.Func.GetNodeValue("MonitorImage/ImageDisplayHeight")
        If String.IsNullOrEmpty(tmp) OrElse IsNumeric(tmp) = False Then
            Me.ImageHeight = 260
        Else
            Me.ImageHeight = CInt(tmp)
        End If
    End Sub

    ''' <summary>
    ''' Both code lists are rebuilt from scratch, so codes removed from the configuration stop
    ''' matching. A child value that CInt cannot convert throws to the caller's Try before DoBind
    ''' runs.
    ''' </summary>
    Public Sub ApplyConfig()
        Me.lstActivatedEvent.Clear()
        Dim tmp As List(Of String) = Pub.Func.GetNodeChildrenValues("MonitorImage/ActivatedEvent")

        For i As Integer = 0 To tmp.Count - 1
            Me.lstActivatedEvent.Add(CInt(tmp(i)))
        Next
        tmp = Nothing

        Me.lstAlarmEvent.Clear()
        tmp = Pub.Func.GetNodeChildrenValues("MonitorImage/AlarmEvent")
        For i As Integer = 0 To tmp.Count - 1
            Me.lstAlarmEvent.Add(CInt(tmp(i)))
        Next
        tmp = Nothing

        '加载事件颜色
        RealtimeMonitorControl.lstColor = DBStore.LoadRealtimeImageEventColor

        '绑定 必须在初始化参数后
        DoBind()

    End Sub


    ''' <summary>
    ''' 添加完整信息对象
    ''' </summary>
    ''' <param name="En"></param>
    ''' <remarks></remarks>
    Public Sub Add(ByVal En As TaldaLia.Service.ExecuteArgz)
        ' Drops events from terminals the logged-on user does not cover, and events of any other
        ' command type. The entity is passed as the BeginInvoke sender because
        ' AddIPCameraCapturedInJPEG reads its data from sender.
        If Para.LogonUserContainTerminalID(En.TerminalID) = False Then
            Exit Sub
        End If

        If En.CommandType <> TaldaLia.Define.CommandType.IPCameraCapturedinJPEG Then
            Exit Sub
        End If

        If Me.IsHandleCreated = False Then
            Exit Sub
        End If
        Me.BeginInvoke(New EventHandler(AddressOf AddIPCameraCapturedInJPEG), En.CallbackEntity, EventArgs.Empty)

    End Sub

    ''' <summary>
    ''' Copies each DoorLogEntity into an IPCameraCapturedInJPEGEntity so transactions share the
    ''' capture display path. The photo is not copied here; it is looked up later from EmployeeID.
    ''' One UI call is queued per entity, in list order.
    ''' </summary>
    Public Sub AddRealtime(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        If Para.LogonUserContainTerminalID(Ea.TerminalID) = False Then
            Exit Sub
        End If

        If Ea.CommandType <> TaldaLia.Define.CommandType.RealtimeTransaction Then
            Exit Sub
        End If

        If Me.IsHandleCreated = False Then
            Exit Sub
        End If

        If Not IsNothing(Ea.EntityList) Then
            For Each ent As Entity.DoorLogEntity In Ea.EntityList
                Dim e As New Entity.IPCameraCapturedInJPEGEntity
                e.EventAlarmCode = ent.EventAlarmCode
                e.CardNo = ent.CardNo
                e.EventAlarmCodeInt32 = ent.EventAlarmCodeInt32
                e.InOutIndication = ent.InOutIndication
                e.InOutIndicationInt32 = ent.InOutIndicationInt32
                e.VerificationSource = ent.VerificationSource
                e.VerificationSourceInt32 = ent.VerificationSourceInt32
                e.TerminalID = ent.TerminalID
                e.DoorName = ent.DoorName
                e.UserID = ent.UserID
                e.EntryDate = ent.EntryDate
                e.UserName = ent.UserName
                e.Department = ent.Department
                e.EmployeeID = ent.EmployeeID
                Me.BeginInvoke(New EventHandler(AddressOf AddIPCameraCapturedInJPEG), e, EventArgs.Empty)
            Next
        End If

    End Sub

    ''' <summary>
    ''' 添加完整信息对象
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub AddIPCameraCapturedInJPEG(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Holds the same lock on Me as the settings handler, which resizes Ctr. Events whose code
        ' is not in lstActivatedEvent leave early, before the index moves, so they do not use up a
        ' slot.
        Dim tmp As Entity.IPCameraCapturedInJPEGEntity
        SyncLock sender
                SyncLock Me
                    Try
                        tmp = DirectCast(sender, Entity.IPCameraCapturedInJPEGEntity)
                        If Me.lstActivatedEvent.Contains(tmp.EventAlarmCodeInt32) = False Then
                            Exit Sub
                        End If
                        ' Circular slot index. With CtrAmount 10, the index after 9 wraps to 0, so
                        ' the oldest slot is overwritten.
                        If Me.AddIndex >= Me.CtrAmount - 1 Then
                            Me.AddIndex = 0
                        Else
                            Me.AddIndex = Me.AddIndex + 1
                        End If

                        If String.IsNullOrEmpty(tmp.EmployeeID) = False Then
                            tmp.Photo = DBStore.GetPersonPhotoByEmployeeID(tmp.EmployeeID)
                        End If

                        ' A blank slot is filled and shown where it already is. A used slot is
                        ' filled and then removed and re-added to the panel, which changes its
                        ' place in the docking order so the refreshed slot moves to the top of the
                        ' stack.
                        If Me.Ctr(Me.AddIndex).IsBlank Then
                            Me.Ctr(Me.AddIndex).SetValue(tmp)
                            Me.Ctr(Me.AddIndex).Visible = True
                        Else
                            Me.Ctr(Me.AddIndex).SetValue(tmp)
                            Me.pnl_Main.Controls.Remove(Me.Ctr(Me.AddIndex))
                            Me.pnl_Main.Controls.Add(Me.Ctr(Me.AddIndex))
                        End If

                        ' Alarm codes play the wav asynchronously, so the UI thread is not held
                        ' while it sounds.
                        If Me.lstAlarmEvent.Contains(tmp.EventAlarmCodeInt32) = True Then
                            My.Computer.Audio.Play(Application.StartupPath + "\ResourceFile\alarm.wav", AudioPlayMode.Background)
                        End If

                        If IsShowAtTop = True Then
                            ' Scrolls back to the top so the newest entry is in view while the
                            ' shared flag is on.
                            Me.pnl_Main.AutoScrollPosition = New Point(0, 0)
                        End If

                    Catch ex As Exception
                        MyFunc.WriteLog("RealtimeImageMonitor.AddRealtimeLog", ex.Message)
                    End Try
                End SyncLock
        End SyncLock
    End Sub
#End Region

    Private Sub btn_Setting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_setting.Click

        Dim frm As New frm_Monitor_Image_Setting

        ' Records the current size before the dialog so that a change can be detected once the
        ' configuration is reread.
        Dim w As Integer = Me.ImageWidth
        Dim h As Integer = Me.ImageHeight
        Dim Resized As Boolean = False

        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            SyncLock Me
                Try
                    '审查是否需要调整画图方式
                    Me.GetImageSize()
                    If w <> Me.ImageWidth OrElse h <> Me.ImageHeight Then
                        Resized = True
                    End If

                    '审查是否要调整Control数量
                    Dim MaxControlAmount As Integer = Me.GetMaxControlAmount
                    Dim i As Integer

                    If MaxControlAmount = Me.CtrAmount Then
                        '不需调整
                    ElseIf MaxControlAmount < Me.CtrAmount Then '减少 重新给数组扩容 更换控件  
                        ' Shrinking removes and disposes slots from the end. Going from 10 to 6
                        ' removes indices 9 down to 6. ReDim Preserve then keeps slots 0 to 5, and
                        ' AddIndex is left unchanged.
                        For i = Me.CtrAmount - 1 To MaxControlAmount Step -1 '减少控件数量
                            Me.pnl_Main.Controls.Remove(Me.Ctr(i))
                            Me.Ctr(i).Dispose()
                        Next
                        ReDim Preserve Me.Ctr(0 To MaxControlAmount - 1) '扩容数组 保留对象
                        Me.CtrAmount = MaxControlAmount
                    Else '增加 重新给数组扩容 初始化对象 加入控件
                        ' Growing keeps the existing slots and adds hidden ones. Resized is forced
                        ' so SetImageSize sizes the new slots, and the loop below gives them their
                        ' SizeMode.
                        ReDim Preserve Me.Ctr(0 To MaxControlAmount - 1) '扩容数组 保留对象
                        For i = Me.CtrAmount To MaxControlAmount - 1
                            Me.Ctr(i) = New RealtimeMonitorControl()
                            Me.Ctr(i).Name = i
                            Me.Ctr(i).Visible = False
                            Me.Ctr(i).Dock = DockStyle.Top
                            Me.pnl_Main.Controls.Add(Me.Ctr(i))
                        Next
                        Me.CtrAmount = MaxControlAmount
                        Resized = True  '如果增加了控件 则重新绘制
                    End If

                    If Resized Then
                        Me.SetImageSize()
                    End If

                    Dim PicMode_RealTime As Integer = Me.GetInstancePicMode()
                    Dim PicMode_FromFile As Integer = Me.GetFromFilePicMode()
                    For i = 0 To Me.CtrAmount - 1
                        Me.Ctr(i).pic_Realtime.SizeMode = PicMode_RealTime
                        Me.Ctr(i).pic_FromFile.SizeMode = PicMode_FromFile
                    Next

                    ' Reloads the event lists and rebinds handlers, so a monitor-type change takes
                    ' effect without reopening the window.
                    Me.ApplyConfig()
                Catch ex As Exception
                    MyBox.Show(ex.ToString, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End SyncLock
        End If
    End Sub

#Region "Key Action"
    Private Sub btn_NewWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_NewWindow.Click
        Dim c As New frm_Monitor_Image
        c.ShowIcon = True
        c.ShowInTaskbar = True

        ' A non-administrator's new window gets the rights looked up from this form's Tag, which
        ' must hold an integer string.
        If Para.LogonUser.UserType <> Lorrilor.DBData.UserEntity.LogonUserType.Administrator Then
            Dim Smc As LorrilorAccession = Para.GetLorrilorAccession(CInt(Me.Tag.ToString))
            c.SetRight(Smc)
        End If

        ' The extra window hides its toolbar, so it has no settings or new-window buttons.
        c.ToolStrip1.Visible = False
        c.Show()
    End Sub
    Private Sub chk_ShowAtTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_ShowAtTop.CheckedChanged
        IsShowAtTop = Me.chk_ShowAtTop.Checked
    End Sub
#End Region

#Region "Language"
    Public Sub SetLang() Implements Pub.IForm.SetLang
        Me.Text = Lang.GetString("Form_MonitorImage_Title")
        Me.lbl_Detail.Text = Lang.GetString("Form_MonitorImage_Detail")
        Me.lbl_RealtimeImage.Text = Lang.GetString("Form_MonitorImage_CapturedImage")
        Me.lbl_FileImage.Text = Lang.GetString("Form_MonitorImage_UserPhoto")
        Me.btn_NewWindow.Text = Lang.GetString("Form_Button_NewWindow")
        Me.btn_setting.Text = Lang.GetString("Form_Button_Configure")
        Me.chk_ShowAtTop.Text = Lang.GetString("Form_MonitorImage_Label_AlwaysShowAtTop")

    End Sub
    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements IForm.SetRight
        ' Without read rights the whole form is disabled. Without the OperateTerminal right only
        ' the settings button is disabled.
        If Smc.Read = False Then
            Me.Enabled = False
            Exit Sub
        End If
        If Smc.WriteDatabase = False Then
        End If
        If Smc.OperateTerminal = False Then
            Me.btn_setting.Enabled = False
        End If
    End Sub
#End Region
End Class
