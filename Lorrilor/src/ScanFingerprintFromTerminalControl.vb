' Lets the operator pick a terminal and ask it for fingerprint templates, one slot at a time or
' two at once, keeping the results in a ten-slot list of byte arrays. The constructor builds ten
' panels, each with a get button, a remove button and a label. It lays them out in two columns
' according to the configured maximum per person, hides the unused panels, and binds the terminal
' combo to a filtered copy of the terminal table. A get click stores the target slot in
' CurrentIndex and calls Send, which subscribes HandleFP, starts a 30-second one-shot timer and
' queues the request. Whichever comes first, the reply or the timer's DoCheck, passes through
' HandleFP to DoIn on the UI thread, which fills the slot via DisplayFP and re-enables the
' buttons.
Imports System.Threading

Public Class ScanFingerprintFromTerminalControl
    ''' <summary>
    ''' Prefix for the quality score shown under a slot; DisplayFP appends the score number to it.
    ''' </summary>
    Dim strScore As String = Pub.Lang.GetString("Form_Person_Finger_ImageQuality") & ":"
    ''' <summary>
    ''' Copy of the terminal rows that have a ChannelID, with Name rewritten to "[TerminalID]:Name";
    ''' it feeds the combo, GetTerminalID and the reselection in Load.
    ''' </summary>
    Dim myTable As DataTable = Nothing
    ''' <summary>
    ''' 用于标示应该获取几号位的指纹
    ''' </summary>
    ''' <remarks></remarks>
    Dim CurrentIndex As Integer = 0

    ''' <summary>
    ''' Set to True by every get or remove click and never reset here, so callers can tell the slots
    ''' were touched.
    ''' </summary>
    Public IsChanged As Boolean = False
    ''' <summary>
    ''' 指纹数据链表
    ''' </summary>
    ''' <remarks></remarks>
    Public FPList As List(Of Byte()) = Nothing
    ''' <summary>
    ''' 指纹头数据
    ''' </summary>
    ''' <remarks></remarks>
    Public ImageList As List(Of Byte()) = Nothing
    ''' <summary>
    ''' Shared by all instances, so a newly built control can reselect in Load the terminal last
    ''' chosen in any instance, matched by its display text.
    ''' </summary>
    Dim Shared LastTerminal As String = String.Empty

    Public Sub New()
        '此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化。
        FPList = New List(Of Byte())
        ImageList = New List(Of Byte())

        ' Both lists start with ten Nothing entries so that slot indexes 0 to 9 are valid before
        ' any data arrives.
        For Index As Integer = 1 To 10
            FPList.Add(Nothing)
            ImageList.Add(Nothing)
        Next

        SetLang()

        For Index As Integer = 0 To Pnl.Length - 1
            ' Index 0 gives "01" and index 9 gives "10"; the click handlers parse this
            ' two-character suffix back out of the button name to find the slot.
            Dim PadIndex As String = (Index + 1).ToString.PadLeft(2, "0")
            Pnl(Index) = New Panel
            ''采用后台文本替代索引值
            With Pnl(Index)
                .Text = PadIndex
                .Size = New Size(253, 40)
            End With
            btnGET(Index) = New Button
            With btnGET(Index)
                .Name = "Get" & PadIndex
                .Text = Pub.Lang.GetString("Form_Person_Finger_GetFingerprint") & PadIndex
                .Size = New Size(156, 23)
                .Left = 2
                .Top = 2
            End With
            Pnl(Index).Controls.Add(btnGET(Index))
            ' All ten get buttons share one handler, which tells the slots apart by button name.
            AddHandler btnGET(Index).Click, AddressOf btn_GetFinger01_Click


            btnRemove(Index) = New Button
            With btnRemove(Index)
                .Name = "Remove" & PadIndex
                .Text = Pub.Lang.GetString("Form_Button_Remove") & PadIndex
                .Size = New Size(84, 23)
                .Left = btnGET(Index).Left + btnGET(Index).Width + 6
                .Top = btnGET(Index).Top
                ' Stays disabled until its slot holds a template.
                .Enabled = False
            End With
            Pnl(Index).Controls.Add(btnRemove(Index))
            AddHandler btnRemove(Index).Click, AddressOf btn_Remove01_Click

            LBL(Index) = New Label
            With LBL(Index)
                .Name = "lbl" & PadIndex
                .Text = String.Empty
                .TextAlign = ContentAlignment.MiddleCenter
                .Size = New Size(120, 12)
                .BackColor = Color.Transparent
                .Left = btnGET(Index).Left + 20
                .Top = btnGET(Index).Top + btnGET(Index).Height + 2
            End With
            Pnl(Index).Controls.Add(LBL(Index))

            ''根据指纹个数调整位置
            Select Case MaxFPAmount
                ' Two columns: the first panel sits at (120,70) for 2 to 5 slots and at (10,70)
                ' otherwise. The panel at the break index starts the second column at the first
                ' panel's top, 10 px right of the previous panel, and every other panel goes 15 px
                ' below the previous one. With 6 slots, panels 0 to 2 sit at tops 70, 125, 180 and
                ' panel 3 at left 273, top 70. A MaxFPAmount outside 2 to 10 matches no case and
                ' leaves the panels unpositioned.
                Case 2 To 5

                    Select Case Index
                        Case 0
                            Pnl(Index).Left = 120
                            Pnl(Index).Top = 70
                        Case 5
                            Pnl(Index).Left = Pnl(Index - 1).Left + Pnl(Index - 1).Width + 10
                            Pnl(Index).Top = Pnl(0).Top
                        Case Else
                            Pnl(Index).Left = Pnl(Index - 1).Left
                            Pnl(Index).Top = Pnl(Index - 1).Top + Pnl(Index - 1).Height + 15
                    End Select
                Case 6

                    Select Case Index
                        Case 0
                            Pnl(Index).Left = 10
                            Pnl(Index).Top = 70
                        Case 3
                            Pnl(Index).Left = Pnl(Index - 1).Left + Pnl(Index - 1).Width + 10
                            Pnl(Index).Top = Pnl(0).Top
                        Case Else
                            Pnl(Index).Left = Pnl(Index - 1).Left
                            Pnl(Index).Top = Pnl(Index - 1).Top + Pnl(Index - 1).Height + 15
                    End Select
                Case 7 To 8

                    Select Case Index
                        Case 0
                            Pnl(Index).Left = 10
                            Pnl(Index).Top = 70
                        Case 4
                            Pnl(Index).Left = Pnl(Index - 1).Left + Pnl(Index - 1).Width + 10
                            Pnl(Index).Top = Pnl(0).Top
                        Case Else
                            Pnl(Index).Left = Pnl(Index - 1).Left
                            Pnl(Index).Top = Pnl(Index - 1).Top + Pnl(Index - 1).Height + 15
                    End Select
                Case 9 To 10
                    Select Case Index
                        Case 0
                            Pnl(Index).Left = 10
                            Pnl(Index).Top = 70
                        Case 5
                            Pnl(Index).Left = Pnl(Index - 1).Left + Pnl(Index - 1).Width + 10
                            Pnl(Index).Top = Pnl(0).Top
                        Case Else
                            Pnl(Index).Left = Pnl(Index - 1).Left
                            Pnl(Index).Top = Pnl(Index - 1).Top + Pnl(Index - 1).Height + 15
                    End Select
            End Select
            Me.Controls.Add(Pnl(Index))
        Next

        ' Counts down from 10 and stops on reaching MaxFPAmount, hiding panel i-1 each pass; with
        ' 6 it hides panels 9 to 6. With 10 or more nothing is hidden.
        For i As Integer = Pnl.Length To MaxFPAmount Step -1
            If i = MaxFPAmount Then Exit For
            Pnl(i - 1).Visible = False
        Next

        '根据手指个数，选择双按钮
        If MaxFPAmount = 2 Then
            ' The get-all button is shown only with exactly two slots, aligned with the first get
            ' button and placed below the second panel.
            btn_GetAllFinger.Width = btnGET(0).Width
            btn_GetAllFinger.Left = Pnl(0).Left + btnGET(0).Left
            btn_GetAllFinger.Top = Pnl(1).Top + 60
            btn_GetAllFinger.Visible = True
        Else
            btn_GetAllFinger.Visible = False
        End If

        '对产品列表中的ChannelID为空的项做排除处理
        myTable = Terminal.Copy
        For index = myTable.Rows.Count - 1 To 0 Step -1
            Dim aRowToProcess As DataRow = myTable.Rows(index)
            If String.IsNullOrEmpty(aRowToProcess.Item("ChannelID")) Then
                myTable.Rows.RemoveAt(index)
            Else
                ' TerminalID 3 with Name "Door" becomes "[3]:Door".
                aRowToProcess.Item("Name") = "[" & aRowToProcess.Item("TerminalID") & "]:" & aRowToProcess.Item("Name")
            End If
        Next

        cmb_Terminal.ValueMember = "ChannelID"
        cmb_Terminal.DisplayMember = "Name"
        cmb_Terminal.DataSource = myTable

        If myTable.Rows.Count = 0 Then
            ' With no rows nothing is selected; calling the handler directly with index -1
            ' disables the get buttons.
            Me.cmb_Terminal_SelectedIndexChanged(Nothing, Nothing)
        End If

        ' Attached only after binding, so setting DataSource does not run the handler during
        ' construction.
        AddHandler cmb_Terminal.SelectedIndexChanged, AddressOf cmb_Terminal_SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' 发起获取终端单个指纹的动作
    ''' </summary>
    ''' <param name="sender">事件源</param>
    ''' <param name="e">参数</param>
    ''' <remarks></remarks>
    Private Sub btn_GetFinger01_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If cmb_Terminal.SelectedIndex < 0 Then
            cmb_Terminal.Focus()
            Exit Sub
        End If

        Dim btn As Button = CType(sender, Button)
        ' "Get03" gives 3 - 1 = 2.
        Dim Index As Integer = CInt(btn.Name.Substring(btn.Name.Length - 2)) - 1
        '获取要从设备收取的指纹序号
        CurrentIndex = Index

        '暂停再收取指纹
        For i As Integer = 0 To btnGET.Length - 1
            btnGET(i).Enabled = False
        Next
        Me.btn_GetAllFinger.Enabled = False
        LBL(Index).Text = String.Empty
        ' The slot is emptied before the request, so a failed or timed-out scan leaves it empty.
        Me.FPList(Index) = Nothing
        btnRemove(Index).Enabled = False

        Me.IsChanged = True
        Send(1)
    End Sub
    ''' <summary>
    ''' 发起获取所有指纹的动作
    ''' </summary>
    ''' <param name="sender">事件源</param>
    ''' <param name="e">参数</param>
    ''' <remarks></remarks>
    Private Sub btn_GetAllFinger_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_GetAllFinger.Click
        If cmb_Terminal.SelectedIndex < 0 Then
            cmb_Terminal.Focus()
            Exit Sub
        End If

        '暂停再收取指纹
        For i As Integer = 0 To btnGET.Length - 1
            btnGET(i).Enabled = False
        Next
        Me.btn_GetAllFinger.Enabled = False

        ' -1 tells DoIn and DisplayFP that this is the two-slot request; only slots 0 and 1 are
        ' cleared.
        CurrentIndex = -1

        Me.FPList(0) = Nothing
        Me.FPList(1) = Nothing
        btnRemove(0).Enabled = False
        btnRemove(1).Enabled = False

        Me.IsChanged = True
        Send(100)
    End Sub
    ''' <summary>
    ''' 发送命令
    ''' </summary>
    ''' <param name="num"></param>
    ''' <remarks></remarks>
    Private Sub Send(ByVal num As Integer)
        Try
            ' Drops any timer left from an earlier request so that its DoCheck cannot end the new
            ' one.
            DisposeTimer()
            Me.cmb_Terminal.Enabled = False
            '先注销，以免重复注册
            RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleFP
            AddHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleFP
            Dim channelID As String = CStr(cmb_Terminal.SelectedValue)
            ' Maps the selected ChannelID back to its TerminalID through myTable.
            Dim TerminalID As Integer = GetTerminalID(channelID)
            Dim FPTemplate As New TaldaLia.Request.ScanFingerprintTemplateFromTerminal(TerminalID)

            ' 100 asks for two templates; any other value asks for one.
            Select Case num
                Case 100
                    '一键收取请求都是获取两枚指纹
                    FPTemplate.FPAmount = 2
                Case Else
                    FPTemplate.FPAmount = 1
            End Select

            FPTemplate.DuplicateFingerAllowed = False
            Dim eargz As New TaldaLia.Service.ExecuteArgz(channelID, FPTemplate)
            '加入超时检测
            myTimer = New Threading.Timer(New TimerCallback(AddressOf DoCheck), Nothing, intTimeOut, Timeout.Infinite)
            Host.SendingQueue.Send(eargz)
        Catch ex As Exception
            Pub.Message.Show(ex.Message)
            '如果因意外的错误退出，则可以再次点击
            For i As Integer = 0 To btnGET.Length - 1
                btnGET(i).Enabled = True
                ' After a failure, remove buttons come back only for slots that still hold data.
                btnRemove(i).Enabled = Not Microsoft.VisualBasic.IsNothing(Me.FPList(i))
            Next
            Me.btn_GetAllFinger.Enabled = True
            Me.cmb_Terminal.Enabled = True
        End Try
    End Sub
    ''' <summary>
    ''' 执行结果回调
    ''' </summary>
    ''' <param name="Ea">箱子</param>
    ''' <remarks></remarks>
    Private Sub HandleFP(ByVal Ea As TaldaLia.Service.ExecuteArgz)

        ' The event carries replies to other commands too; those are ignored and the subscription
        ' stays.
        If Not Ea.CommandType = TaldaLia.Define.CommandType.ScanFingerprintTemplateFromTerminal Then Exit Sub

        ' Unsubscribing takes only one reply per request.
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleFP

        ' Takes the timer atomically. If it is already Nothing, the other path (the reply or the
        ' timeout) has won, so this one stops, and only the first of the two reaches DoIn.
        Dim pendingTimer As Threading.Timer = Interlocked.Exchange(myTimer, Nothing)
        If pendingTimer Is Nothing Then Exit Sub
        pendingTimer.Dispose()

        If Me.IsHandleCreated Then
            ' The event and timer callbacks run off the UI thread, so DoIn is queued onto it, with
            ' the ExecuteArgz passed as the sender.
            Me.BeginInvoke(New EventHandler(AddressOf Me.DoIn), New Object() {Ea, EventArgs.Empty})
        End If

    End Sub
    ''' <summary>
    ''' 设置指纹链表
    ''' </summary>
    ''' <param name="FPList">用于设置的链表</param>
    ''' <remarks></remarks>
    Public Sub SetFPList(ByVal FPList As List(Of Byte()))

        If Not Microsoft.VisualBasic.IsNothing(FPList) Then

            ' Keeps the caller's list object itself, so the padding and later slot changes show up
            ' in it.
            Me.FPList = FPList

            '先默认情况给10枚指纹 防止给的指纹个数少于10
            If Me.FPList.Count < 10 Then

                ' A list of 4 gets 6 Nothing entries, giving ten.
                For i As Integer = Me.FPList.Count To 9
                    Me.FPList.Add(Nothing)
                Next
            End If
        Else
            '如果为Nothing则清空之前的指纹
            For i As Integer = 0 To Me.FPList.Count - 1
                ' Nothing clears the existing slots but keeps the list length.
                Me.FPList(i) = Nothing
            Next
        End If

        '设置删除按钮的可用状态
        For i As Integer = 0 To Me.FPList.Count - 1
            ' Only ten remove buttons exist, so entries past the tenth are ignored.
            If i >= 10 Then Exit Sub
            If Not Microsoft.VisualBasic.IsNothing(Me.FPList(i)) Then
                btnRemove(i).Enabled = True
            Else
                btnRemove(i).Enabled = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' 处理发送完命令后的回调方法
    ''' </summary>
    ''' <param name="Sender">事件源</param>
    ''' <param name="e">参数</param>
    ''' <remarks></remarks>
    Private Sub DoIn(ByVal [Sender] As Object, ByVal e As System.EventArgs)
        Try
            ' Either a real reply or the synthetic timeout result built by DoCheck.
            Dim eargz As TaldaLia.Service.ExecuteArgz = CType(Sender, TaldaLia.Service.ExecuteArgz)

            Select Case CurrentIndex
                Case -1
                    '说明按下的是获取所有指纹
                    If eargz.IsCompleted Then
                        Dim template As TaldaLia.Entity.ScanFingerprintTemplateFromTerminalEntity = DirectCast(eargz.CallbackEntity, TaldaLia.Entity.ScanFingerprintTemplateFromTerminalEntity)
                        DisplayFP(template)
                    Else
                        ' On failure, including "Time Out", both labels show the message.
                        LBL(0).Text = eargz.ErrorMessage
                        LBL(1).Text = eargz.ErrorMessage
                    End If
                Case Else
                    If eargz.IsCompleted Then
                        Dim template As TaldaLia.Entity.ScanFingerprintTemplateFromTerminalEntity = DirectCast(eargz.CallbackEntity, TaldaLia.Entity.ScanFingerprintTemplateFromTerminalEntity)
                        DisplayFP(template)
                    Else
                        LBL(CurrentIndex).Text = eargz.ErrorMessage
                    End If
            End Select
        Catch ex As Exception
            Pub.Message.Show(ex.Message)
        Finally
            '开放点击
            EnableGet()
        End Try
    End Sub
    ''' <summary>
    ''' Re-enables every get button and the combo; remove buttons keep the state that DisplayFP or
    ''' the click handlers gave them.
    ''' </summary>
    Private Sub EnableGet()

        For i As Integer = 0 To btnGET.Length - 1
            btnGET(i).Enabled = True
        Next

        Me.btn_GetAllFinger.Enabled = True

        Me.cmb_Terminal.Enabled = True
    End Sub
    Private Sub DisplayFP(ByVal En As TaldaLia.Entity.ScanFingerprintTemplateFromTerminalEntity)
        Select Case CurrentIndex
            Case -1
                ' FPAmount reports how many templates arrived; with 1, only slot 0 is filled and
                ' slot 1 stays empty.
                If En.FPAmount >= 1 Then
                    LBL(0).Text = strScore & En.FPScore1.ToString()
                    Me.FPList(0) = En.FPData1
                    btnRemove(0).Enabled = True
                End If

                If En.FPAmount >= 2 Then
                    LBL(1).Text = strScore & En.FPScore2.ToString()
                    Me.FPList(1) = En.FPData2
                    btnRemove(1).Enabled = True
                End If
            Case Else
                ' A single-slot request always reads the first template of the reply.
                LBL(CurrentIndex).Text = strScore & En.FPScore1.ToString()
                Me.FPList(CurrentIndex) = En.FPData1
                btnRemove(CurrentIndex).Enabled = True
        End Select

    End Sub
    ''' <summary>
    ''' Returns the TerminalID of the first row whose ChannelID matches; with no match the function
    ''' ends without Return and yields 0.
    ''' </summary>
    Private Function GetTerminalID(ByVal ChannelID As String) As Integer
        For Each aRowToProcess As DataRow In myTable.Rows
            If aRowToProcess.Item("ChannelID") = ChannelID Then
                Return CInt(aRowToProcess.Item("TerminalID"))
            End If
        Next
    End Function
    Private Sub cmb_Terminal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' -1 occurs when the table is empty or nothing is selected.
        If cmb_Terminal.SelectedIndex = -1 Then
            For i As Integer = 0 To btnGET.Length - 1
                btnGET(i).Enabled = False
            Next
            Me.btn_GetAllFinger.Enabled = False
        Else
            For i As Integer = 0 To btnGET.Length - 1
                btnGET(i).Enabled = True
            Next
            Me.btn_GetAllFinger.Enabled = True

            ' Stores the rewritten "[id]:name" text, which Load compares with the Name column of
            ' myTable.
            LastTerminal = Me.cmb_Terminal.Text
        End If
    End Sub
    Private Sub btn_Remove01_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim btn As Button = CType(sender, Button)
        ' Only the remove button is disabled; the slot's get button stays usable.
        btn.Enabled = False
        ' "Remove07" gives slot 6.
        Dim Index As Integer = CInt(btn.Name.Substring(btn.Name.Length - 2)) - 1
        LBL(Index).Text = String.Empty
        FPList(Index) = Nothing

        Me.IsChanged = True
    End Sub
    Public Sub ClearAll()
        For Inde As Integer = 0 To FPList.Count - 1
            FPList(Inde) = Nothing
            ' The index check guards against ImageList being shorter than FPList, for example
            ' after SetFPList supplied a longer list.
            If Inde < ImageList.Count Then ImageList(Inde) = Nothing
        Next
        For Index As Integer = 0 To btnRemove.Length - 1
            btnRemove(Index).Enabled = False
            LBL(Index).Text = String.Empty
        Next
    End Sub
    ''' <summary>
    ''' Shared between the UI thread and the timer and event threads; HandleFP and DisposeTimer take
    ''' and clear it only through Interlocked.Exchange.
    ''' </summary>
    Dim myTimer As Threading.Timer = Nothing
    ''' <summary>
    ''' 超时控制
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <remarks></remarks>
    Private Sub DoCheck(ByVal obj As Object)
        ' Runs on a thread-pool thread. It builds a failed result carrying the scan command type
        ' so that HandleFP does not filter it out; it has no channel and no entity.
        Dim eargz As New TaldaLia.Service.ExecuteArgz(String.Empty, Nothing)
        eargz.CommandType = TaldaLia.Define.CommandType.ScanFingerprintTemplateFromTerminal
        eargz.IsCompleted = False
        eargz.ErrorMessage = "Time Out"
        ' If the reply already claimed the timer, HandleFP returns at once.
        HandleFP(eargz)
        ' Usually finds Nothing here, since HandleFP has already taken the timer.
        DisposeTimer()
    End Sub
    Private Sub DisposeTimer()
        Dim oldTimer As Threading.Timer = Interlocked.Exchange(myTimer, Nothing)
        If Microsoft.VisualBasic.IsNothing(oldTimer) Then Exit Sub
        oldTimer.Dispose()
    End Sub
    ''' <summary>
    ''' Due time in milliseconds for the timer started in Send.
    ''' </summary>
    Private ReadOnly intTimeOut As Integer = 30000 '30s
    Private Sub ScanFingerprintFromTerminalControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Reselection is skipped when there are no terminals or none has been chosen yet; any
        ' exception while matching leaves the default selection.
        If cmb_Terminal.Items.Count = 0 Then Exit Sub
        If String.IsNullOrEmpty(LastTerminal) Then Exit Sub

        Try
            For Index As Integer = 0 To myTable.Rows.Count - 1
                If myTable.Rows(Index).Item("Name") = LastTerminal Then
                    cmb_Terminal.SelectedIndex = Index
                    Exit Sub
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Read as each instance is created; field initializers run before the constructor body, so the
    ''' layout code sees it.
    ''' </summary>
    Private MaxFPAmount As Integer = Para.GetMaxFPAmountPerPerson()
    ''' <summary>
    ''' Fixed at ten entries (upper bound 9), the most slots the control can show.
    ''' </summary>
    Private Pnl(9) As Panel
    Private btnGET(9) As Button
    Private btnRemove(9) As Button
    Private LBL(9) As Label
    ''' <summary>
    ''' Sets only the combo caption and the get-all button; the per-slot button texts are set once
    ''' in the constructor.
    ''' </summary>
    Public Sub SetLang()
        Me.lbl_Terminal.Text = Pub.Lang.GetString("Form_SelectTerminal_Title")
        Me.btn_GetAllFinger.Text = Pub.Lang.GetString("Form_Person_Finger_GetAllFingers")
    End Sub
End Class
